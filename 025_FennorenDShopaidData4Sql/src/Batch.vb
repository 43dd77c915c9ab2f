Option Explicit On
Imports Fennoren
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports Fennoren.DExceptions.DException
Imports System.Text
Imports System.Xml


''' <summary>
''' Loads one batch row, values its stock, and offers shared helpers that maintain batch tables and
''' products through SQL text and stored procedures. The condition constructor runs the overridden
''' SetFieldValuesToFieldMembers, which insists on exactly one matching row and hands it to the base
''' class to fill the field members. UpdateStockValue values main stock at cost, sale and purchase
''' price from the shared tax tables in Util1, then calls UpdateFreestockValue for free stock. The
''' shared UpdateStockValue and UpdateFreestockValue load a batch by code, recompute its values and
''' write them back with Update. Every database helper runs on the caller's connection, and on its
''' transaction when one is passed.
''' </summary>
<Serializable()> _
Public Class Batch
    Inherits GenericBatch
    ''' <summary>
    ''' Holds the tax rows found by the last lookup on PurchaseTaxCode. Both valuation methods
    ''' overwrite it before reading row 0.
    ''' </summary>
    Dim RowTax() As DataRow
    ''' <summary>
    ''' Builds an empty batch that loads nothing from the database; only the command object is
    ''' prepared.
    ''' </summary>
    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ActionCommand = New SqlCommand
    End Sub

    ''' <summary>
    ''' Loads the single batch matching Condition, a raw SQL predicate such as "BatchCode=42". When
    ''' searchhistory is set and no row matches, it retries against the table whose name carries an
    ''' "h_" prefix.
    ''' </summary>
    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False, Optional ByVal searchhistory As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ActionCommand = New SqlCommand
        ' Only this constructor marks the object as MSSQL; the plain constructor leaves
        ' ConnectionType to the base class.
        Me.ConnectionType = DBConnectionType.MSSQL
        Try
            ' The override ignores its argument and runs its own query, so passing Nothing is
            ' expected.
            Me.SetFieldValuesToFieldMembers(Nothing)
        Catch oException As BatchNotFoundException
            Try
                If searchhistory Then
                    ' Table keeps the prefix after this line, and nothing here restores the
                    ' original name. If the retry also finds no row, its BatchNotFoundException
                    ' leaves the constructor.
                    Me.Table = "h_" & Me.Table
                    Me.SetFieldValuesToFieldMembers(Nothing)
                Else
                    ' Without searchhistory, a missing batch goes straight to the caller.
                    Throw oException
                End If
            Catch oSaleException As SaleInformationNotFoundException
                ' Only this exception type is caught around the retry, and it is thrown again
                ' unchanged.
                Throw oSaleException
            End Try
        Catch oException As BatchOverflowException
            Throw oException
        Catch oException As Exception
            Throw oException
        End Try
    End Sub

    ''' <summary>
    ''' Selects every column of Table for rows matching Condition and requires exactly one row. No
    ''' row raises BatchNotFoundException. A second row raises BatchOverflowException after the
    ''' first row's values have already been copied into the members, so the object may hold data
    ''' when that exception is thrown.
    ''' </summary>
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Dim Command As SqlCommand
        Dim SQLString As String
        Dim Reader1 As SqlDataReader
        Try
            ' UPDLOCK takes an update lock on the read rows. Inside a transaction that lock is
            ' held until the transaction ends, so other callers asking for the same lock wait.
            If Me.IsLockRequired Then
                SQLString = "SELECT * FROM " & Me.Table & " WITH (UPDLOCK) " & "WHERE " & Me.Condition
            Else
                SQLString = "SELECT * FROM " & Me.Table & " WHERE " & Me.Condition
            End If
            Command = New SqlCommand(SQLString, CType(Me.Connection, SqlConnection))
            ' The command must carry the caller's transaction when the connection has one open; a
            ' null Transaction runs the query without one.
            Command.Transaction = CType(Me.Transaction, SqlTransaction)
            Reader1 = Command.ExecuteReader
            If Reader1.HasRows Then
                ' Moves to the first row so that the base class reads a positioned reader.
                Reader1.Read()
                MyBase.SetFieldValuesToFieldMembers(Reader1)
                ' A second successful Read means the condition matched more than one batch.
                If Reader1.Read Then
                    Reader1.Close()
                    Command.Dispose()
                    Throw New BatchOverflowException(Me.Condition)
                Else
                    Reader1.Close()
                    Command.Dispose()
                End If
            Else
                Reader1.Close()
                Command.Dispose()
                Throw New BatchNotFoundException(Me.Condition)
            End If
        Catch oException1 As BatchNotFoundException
            Throw oException1
        Catch oException2 As BatchOverflowException
            Throw oException2
        Catch oException As Exception
            Throw oException
        Finally
            If Reader1.IsClosed = False Then Reader1.Close()
            Command.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Recomputes every stock value field from Stock, the prices, PurchaseUnit, SaleUnit and the
    ''' purchase tax row, then recomputes free stock values. The fields change in memory only; the
    ''' shared overload persists them with Update. Tax data problems raise plain exceptions, which
    ''' reach the caller.
    ''' </summary>
    Public Sub UpdateStockValue(ByVal ItemcostPercentage As Double)
        Try
            Dim BatchCode As Integer = Me.BatchCode
            'StockExist
            If Stock = 0 Then
                ' StockExist becomes 1 for any nonzero Stock, negative stock included.
                StockExist = 0
            Else
                StockExist = 1
            End If
            ' A PurchaseUnit of zero is treated as 1 so the divisions below stay finite. The
            ' changed unit stays in the member and is written back by a later Update.
            If Me.PurchaseUnit = 0 Then PurchaseUnit = 1
            'Gross Stock Value
            GrsStkValueatCost = 0
            ' All values are reset first, so any value whose branch below does not apply ends as 0
            ' instead of keeping an old result.
            TaxStkValueatCost = 0
            NetStkValueatCost = 0
            CSTStkValue = 0

            GrsStkValueatSale = 0
            TaxStkValueatSale = 0
            NetStkValueatSale = 0

            GrsStkValueatPurchase = 0
            TaxStkValueatPurchase = 0
            NetStkValueatPurchase = 0

            ' Cost basis falls back in order: ItemCost, then PurchasePrice, then a percentage of
            ' SalePrice. If none applies, for example when PurchasePrice is negative or SalePrice
            ' is 0, the gross cost value stays 0.
            If Me.ItemCost > 0 Then
                GrsStkValueatCost = Stock * ItemCost / PurchaseUnit
            ElseIf ItemCost <= 0 And PurchasePrice > 0 Then
                GrsStkValueatCost = Stock * PurchasePrice / PurchaseUnit
            ElseIf ItemCost <= 0 And PurchasePrice = 0 And SalePrice > 0 Then
                ' Example: Stock 24, SalePrice 50, ItemcostPercentage 80, PurchaseUnit 12 gives 24
                ' * (50 * 80 / 100 / 12) = 80.
                GrsStkValueatCost = Stock * (SalePrice * ItemcostPercentage / 100 / PurchaseUnit)
            End If
            'Tax Stock Value
            If Util1.DSTax Is Nothing Then
                ' Valuation cannot proceed without the tax table, and this check runs even when
                ' Stock is 0.
                Throw New Exception("Tax Data not Found")
            Else
                If Util1.DSTax.Tables.Count <= 0 Then Throw New Exception("Tax Data not Found")
            End If
            ' DataTable.Select with a filter expression built from the purchase tax code; only the
            ' first matching row is used below.
            RowTax = Util1.DSTax.Tables(0).Select("TaxCode=" & PurchaseTaxCode)
            If RowTax.Length = 0 Then
                ' The invalid-tax table is consulted only to pick the error message. Either way a
                ' missing code ends in an exception.
                If Util1.DSInvalidTax IsNot Nothing AndAlso Util1.DSInvalidTax.Tables.Count > 0 Then
                    'tax is not found but invalid tax is found
                    RowTax = Util1.DSInvalidTax.Tables(0).Select("TaxCode=" & PurchaseTaxCode)
                    ' The code exists only among invalid taxes, so the caller gets this more
                    ' specific message instead of the general one below.
                    If RowTax.Length <> 0 Then
                        Throw New Exception("Invalid Purchase Tax")
                    End If
                End If
                Throw New Exception("Purchase Tax not Found")
            End If
            ' Each column is cast directly, so a DBNull or missing column in the tax row raises a
            ' conversion or argument exception here.
            Dim TaxDetail As New TaxStruct
            With TaxDetail
                .Taxcode = CType(RowTax(0).Item("Taxcode"), Integer)
                .Description = CType(RowTax(0).Item("Description"), String)
                .Centralsalestax = CType(RowTax(0).Item("Centralsalestax"), Double)
                .Localsalestax = CType(RowTax(0).Item("Localsalestax"), Double)
                .Surcharge = CType(RowTax(0).Item("Surcharge"), Double)
                .Taxonmrp = CType(RowTax(0).Item("Taxonmrp"), Double)
                .Mrpinclusive = CType(RowTax(0).Item("Mrpinclusive"), Double)
                .Taxmode = CType(RowTax(0).Item("Taxmode"), Integer)
                .TaxApplicable = CType(RowTax(0).Item("TaxApplicable"), Integer)
                .CESS = CType(RowTax(0).Item("CESS"), Double)
                .Inactive = CType(RowTax(0).Item("Inactive"), Boolean)
            End With
            'Updating Tax Stock Value based on tax information
            If TaxDetail.Localsalestax > 0 And TaxDetail.Centralsalestax > 0 Then
                ' With both rates set, local tax is charged on the value plus central tax.
                ' Example: gross 1000, central 2, local 5 gives 20 + (1000 + 20) * 0.05 = 20 + 51
                ' = 71.
                TaxStkValueatCost = (GrsStkValueatCost * (TaxDetail.Centralsalestax / 100)) + (GrsStkValueatCost + GrsStkValueatCost * (TaxDetail.Centralsalestax / 100)) * (TaxDetail.Localsalestax / 100)
            ElseIf TaxDetail.Localsalestax > 0 Then
                TaxStkValueatCost = GrsStkValueatCost * (TaxDetail.Localsalestax / 100)
            ElseIf TaxDetail.Centralsalestax > 0 Then
                TaxStkValueatCost = GrsStkValueatCost * (TaxDetail.Centralsalestax / 100)
            ElseIf TaxDetail.Taxonmrp > 0 Then
                ' The MRP rate applies only when neither local nor central rate is positive. It is
                ' based on MRP per purchase unit, not on the gross value.
                TaxStkValueatCost = Stock * (MRP / PurchaseUnit) * (TaxDetail.Taxonmrp / 100)
            End If
            If TaxDetail.Centralsalestax > 0 Then
                ' CSTStkValue is the central part alone; for the example above it is 20, while the
                ' tax total is 71.
                CSTStkValue = GrsStkValueatCost * (TaxDetail.Centralsalestax / 100)
            End If
            ' Net equals gross plus tax; with the example figures, 1000 + 71 = 1071.
            NetStkValueatCost = GrsStkValueatCost + TaxStkValueatCost
            'Gross Stock Value At sale
            GrsStkValueatSale = SalePrice * Stock / SaleUnit
            ' Sale value divides by SaleUnit, which, unlike PurchaseUnit, is not replaced when
            ' zero. The tax branches match the cost valuation.
            If TaxDetail.Localsalestax > 0 And TaxDetail.Centralsalestax > 0 Then
                TaxStkValueatSale = (GrsStkValueatSale * (TaxDetail.Centralsalestax / 100)) + (GrsStkValueatSale + GrsStkValueatSale * (TaxDetail.Centralsalestax / 100)) * (TaxDetail.Localsalestax / 100)
            ElseIf TaxDetail.Localsalestax > 0 Then
                TaxStkValueatSale = GrsStkValueatSale * (TaxDetail.Localsalestax / 100)
            ElseIf TaxDetail.Centralsalestax > 0 Then
                TaxStkValueatSale = GrsStkValueatSale * (TaxDetail.Centralsalestax / 100)
            ElseIf TaxDetail.Taxonmrp > 0 Then
                ' The MRP-based sale tax uses PurchaseUnit, so it equals the MRP-based cost tax.
                TaxStkValueatSale = Stock * (MRP / PurchaseUnit) * (TaxDetail.Taxonmrp / 100)
            End If
            NetStkValueatSale = GrsStkValueatSale + TaxStkValueatSale
            'Gross Stock Value At PurachsePrice
            If PurchasePrice > 0 Then
                ' A positive PurchasePrice is always used here, even when ItemCost drove the cost
                ' value.
                GrsStkValueatPurchase = Stock * PurchasePrice / PurchaseUnit
            Else
                ' Without a positive purchase price, the purchase valuation copies the cost
                ' valuation, including its SalePrice-percentage fallback.
                GrsStkValueatPurchase = GrsStkValueatCost
            End If
            If TaxDetail.Localsalestax > 0 And TaxDetail.Centralsalestax > 0 Then
                TaxStkValueatPurchase = (GrsStkValueatPurchase * (TaxDetail.Centralsalestax / 100)) + (GrsStkValueatPurchase + GrsStkValueatPurchase * (TaxDetail.Centralsalestax / 100)) * (TaxDetail.Localsalestax / 100)
            ElseIf TaxDetail.Localsalestax > 0 Then
                TaxStkValueatPurchase = GrsStkValueatPurchase * (TaxDetail.Localsalestax / 100)
            ElseIf TaxDetail.Centralsalestax > 0 Then
                TaxStkValueatPurchase = GrsStkValueatPurchase * (TaxDetail.Centralsalestax / 100)
            ElseIf TaxDetail.Taxonmrp > 0 Then
                TaxStkValueatPurchase = Stock * (MRP / PurchaseUnit) * (TaxDetail.Taxonmrp / 100)
            End If
            ' UpdateFreestockValue is then called, so one call to this method refreshes both main
            ' and free stock values.
            NetStkValueatPurchase = GrsStkValueatPurchase + TaxStkValueatPurchase
            'Updating Free Stock Value
            Me.UpdateFreestockValue(ItemcostPercentage)
        Catch oException As TaxNotFoundException
            Throw oException
        Catch oException As Exception
            Throw oException
        End Try
    End Sub
    ''' <summary>
    ''' Values FreeStock the same way UpdateStockValue values Stock, at cost, purchase price and
    ''' sale price. The tax row is looked up again on its own, so this method also works when called
    ''' alone from the shared overload. PurchaseUnit is not guarded against zero here.
    ''' </summary>
    Private Sub UpdateFreestockValue(ByVal itemcostpercentage As Double)
        Try
            ' Resetting first means a batch with no free stock ends with all six values at 0.
            FreeStockTaxatCost = 0
            FreeStockValueatCost = 0

            FreeStockTaxatPurchaseprice = 0
            FreeStockValueatPurchaseprice = 0

            FreeStockTaxatSalePrice = 0
            FreeStockValueatSaleprice = 0

            ' Zero or negative free stock skips every calculation, including the tax-table checks,
            ' so missing tax data raises nothing on that path.
            If FreeStock > 0 Then
                ' The same fallback chain as the main cost value: ItemCost, then PurchasePrice,
                ' then SalePrice times itemcostpercentage.
                If Me.ItemCost > 0 Then
                    FreeStockValueatCost = FreeStock * ItemCost / PurchaseUnit
                ElseIf ItemCost <= 0 And PurchasePrice > 0 Then
                    FreeStockValueatCost = FreeStock * PurchasePrice / PurchaseUnit
                ElseIf ItemCost <= 0 And PurchasePrice = 0 And SalePrice > 0 Then
                    FreeStockValueatCost = FreeStock * (SalePrice * itemcostpercentage / 100 / PurchaseUnit)
                End If
                ' Example: SalePrice 30, FreeStock 6, SaleUnit 3 gives 30 * 6 / 3 = 60.
                FreeStockValueatSaleprice = SalePrice * FreeStock / SaleUnit
                ' Mirrors the main purchase valuation: a positive PurchasePrice wins, otherwise
                ' the cost value is reused.
                If PurchasePrice > 0 Then
                    FreeStockValueatPurchaseprice = FreeStock * PurchasePrice / PurchaseUnit
                Else
                    FreeStockValueatPurchaseprice = FreeStockValueatCost
                End If
                ' The tax lookup and error messages match UpdateStockValue, and RowTax is
                ' overwritten.
                If Util1.DSTax Is Nothing Then
                    Throw New Exception("Tax Data not Found")
                Else
                    If Util1.DSTax.Tables.Count <= 0 Then Throw New Exception("Tax Data not Found")
                End If
                ' Looks the purchase tax code up afresh rather than reusing the row found by
                ' UpdateStockValue.
                RowTax = Util1.DSTax.Tables(0).Select("TaxCode=" & PurchaseTaxCode)
                If RowTax.Length = 0 Then
                    If Util1.DSInvalidTax IsNot Nothing AndAlso Util1.DSInvalidTax.Tables.Count > 0 Then
                        'tax is not found but invalid tax is found
                        RowTax = Util1.DSInvalidTax.Tables(0).Select("TaxCode=" & PurchaseTaxCode)
                        If RowTax.Length <> 0 Then
                            Throw New Exception("Invalid Purchase Tax")
                        End If
                    End If
                    Throw New Exception("Purchase Tax not Found")
                End If
                Dim TaxDetail As New TaxStruct
                With TaxDetail
                    .Taxcode = CType(RowTax(0).Item("Taxcode"), Integer)
                    .Description = CType(RowTax(0).Item("Description"), String)
                    .Centralsalestax = CType(RowTax(0).Item("Centralsalestax"), Double)
                    .Localsalestax = CType(RowTax(0).Item("Localsalestax"), Double)
                    .Surcharge = CType(RowTax(0).Item("Surcharge"), Double)
                    .Taxonmrp = CType(RowTax(0).Item("Taxonmrp"), Double)
                    .Mrpinclusive = CType(RowTax(0).Item("Mrpinclusive"), Double)
                    .Taxmode = CType(RowTax(0).Item("Taxmode"), Integer)
                    .TaxApplicable = CType(RowTax(0).Item("TaxApplicable"), Integer)
                    .CESS = CType(RowTax(0).Item("CESS"), Double)
                    .Inactive = CType(RowTax(0).Item("Inactive"), Boolean)
                End With
                'Updating Tax Stock Value based on tax information
                If TaxDetail.Localsalestax > 0 And TaxDetail.Centralsalestax > 0 Then
                    ' All three free stock taxes use the compound rule. Example: value 200,
                    ' central 2, local 5 gives 4 + 204 * 0.05 = 14.2.
                    FreeStockTaxatCost = (FreeStockValueatCost * (TaxDetail.Centralsalestax / 100)) + (FreeStockValueatCost + FreeStockValueatCost * (TaxDetail.Centralsalestax / 100)) * (TaxDetail.Localsalestax / 100)
                    FreeStockTaxatPurchaseprice = (FreeStockValueatPurchaseprice * (TaxDetail.Centralsalestax / 100)) + (FreeStockValueatPurchaseprice + FreeStockValueatPurchaseprice * (TaxDetail.Centralsalestax / 100)) * (TaxDetail.Localsalestax / 100)
                    FreeStockTaxatSalePrice = (FreeStockValueatSaleprice * (TaxDetail.Centralsalestax / 100)) + (FreeStockValueatSaleprice + FreeStockValueatSaleprice * (TaxDetail.Centralsalestax / 100)) * (TaxDetail.Localsalestax / 100)
                ElseIf TaxDetail.Localsalestax > 0 Then
                    FreeStockTaxatCost = FreeStockValueatCost * (TaxDetail.Localsalestax / 100)
                    FreeStockTaxatPurchaseprice = FreeStockValueatPurchaseprice * (TaxDetail.Localsalestax / 100)
                    FreeStockTaxatSalePrice = FreeStockValueatSaleprice * (TaxDetail.Localsalestax / 100)
                ElseIf TaxDetail.Centralsalestax > 0 Then
                    FreeStockTaxatCost = FreeStockValueatCost * (TaxDetail.Centralsalestax / 100)
                    FreeStockTaxatPurchaseprice = FreeStockValueatPurchaseprice * (TaxDetail.Centralsalestax / 100)
                    FreeStockTaxatSalePrice = FreeStockValueatSaleprice * (TaxDetail.Centralsalestax / 100)
                ElseIf TaxDetail.Taxonmrp > 0 Then
                    ' With only an MRP rate, all three taxes come out identical because none
                    ' depends on the value computed above.
                    FreeStockTaxatCost = FreeStock * (MRP / PurchaseUnit) * (TaxDetail.Taxonmrp / 100)
                    FreeStockTaxatPurchaseprice = FreeStock * (MRP / PurchaseUnit) * (TaxDetail.Taxonmrp / 100)
                    FreeStockTaxatSalePrice = FreeStock * (MRP / PurchaseUnit) * (TaxDetail.Taxonmrp / 100)
                End If
            End If
        Catch oException As TaxNotFoundException
            Throw oException
        Catch oException As Exception
            Throw oException
        End Try
    End Sub

    ''' <summary>
    ''' Runs dsp_ReduceBatchFreeStock for one product on one bill and returns the procedure's first
    ''' result value as a Boolean. An empty result converts to False, while a DBNull value raises a
    ''' cast exception.
    ''' </summary>
    Public Shared Function ReduceFreeStock(ByVal MonthOfStatistics As Date, _
                                                ByVal BillNumber As String, _
                                                ByVal BillDate As Date, _
                                                ByVal ProducCode As Integer, _
                                                ByVal FreeStock As Double, _
                                                ByVal TempCon As IDbConnection, _
                                                Optional ByVal TempTrans As IDbTransaction = Nothing) As Boolean
        Dim ActionCommand As SqlCommand
        Dim Param As SqlParameter
        Try
            ActionCommand = New SqlCommand
            ActionCommand.Connection = CType(TempCon, SqlConnection)
            ' The transaction is attached only when given, so the procedure can also run as a
            ' standalone statement.
            If Not (TempTrans Is Nothing) Then
                ActionCommand.Transaction = CType(TempTrans, SqlTransaction)
            End If
            ActionCommand.CommandType = CommandType.StoredProcedure
            ' Parameter names must match those declared by the procedure; the parameters are
            ' matched by name, not position.
            ActionCommand.CommandText = "dsp_ReduceBatchFreeStock" 'stored Procedure
            'Adding MonthOfStatistics Param to The Command Object
            Param = New SqlParameter("@MonthOfStatistics", MonthOfStatistics)
            ActionCommand.Parameters.Add(Param)
            'Adding BillNumber Param to The Command Object
            Param = New SqlParameter("@BillNumber", BillNumber)
            ActionCommand.Parameters.Add(Param)
            'Adding BillDate Param to The Command Object
            Param = New SqlParameter("@BillDate", BillDate)
            ActionCommand.Parameters.Add(Param)
            'Adding BillStatistics Param to The Command Object
            Param = New SqlParameter("@BillStatistics", Format(BillDate, "MM/01/yy"))
            ' @BillStatistics sends the bill date as text with the day forced to 01, in
            ' month/day/two-digit-year order, so every bill in a month sends the same value.
            ActionCommand.Parameters.Add(Param)
            'Adding PCode Param to the Command Objects
            Param = New SqlParameter("@PCode", ProducCode)
            ActionCommand.Parameters.Add(Param)
            'Adding FreeStock Param to the Command Objects
            Param = New SqlParameter("@FreeStock", FreeStock)
            ActionCommand.Parameters.Add(Param)
            'ExecutingCommand
            Return CType(ActionCommand.ExecuteScalar, Boolean)
        Catch ex As Exception
            Throw ex
        Finally
            ActionCommand.Dispose()
        End Try
    End Function
    ''' <summary>
    ''' Runs dsp_AddBatchFreeStock for one bill and returns the procedure's first result value as a
    ''' Boolean, with the same empty-result and DBNull behaviour as ReduceFreeStock.
    ''' </summary>
    Public Shared Function AddFreeStock(ByVal BillNumber As String, _
                                        ByVal BillDate As Date, _
                                        ByVal TempCon As IDbConnection, _
                               Optional ByVal TempTrans As IDbTransaction = Nothing, _
                               Optional ByVal UpdateReserveFreeStock As Boolean = False) As Boolean
        Dim ActionCommand As SqlCommand
        Dim Param As SqlParameter
        Try
            ActionCommand = New SqlCommand
            ActionCommand.Connection = CType(TempCon, SqlConnection)
            If TempTrans IsNot Nothing Then
                ActionCommand.Transaction = CType(TempTrans, SqlTransaction)
            End If
            ActionCommand.CommandType = CommandType.StoredProcedure
            ActionCommand.CommandText = "dsp_AddBatchFreeStock" 'stored Procedure
            'AddingBillNumber
            Param = New SqlParameter("@BNumber", BillNumber)
            ActionCommand.Parameters.Add(Param)
            'AddingBillDate
            Param = New SqlParameter("@BillDate", BillDate)
            ActionCommand.Parameters.Add(Param)
            'Adding IsReserve
            Param = New SqlParameter("@IsReserve", IIf(UpdateReserveFreeStock, 1, 0))
            ' The flag is sent as the integer 1 or 0 rather than as a Boolean.
            ActionCommand.Parameters.Add(Param)
            'Execute command
            Return CType(ActionCommand.ExecuteScalar, Boolean)
        Catch ex As Exception
            Throw ex
        Finally
            ActionCommand.Dispose()
        End Try
    End Function
    ''' <summary>
    ''' Writes a month-end snapshot of every batch with nonzero stock or free stock into
    ''' MonthEndBatches. The two statements run in order on the caller's transaction, so a rollback
    ''' undoes both.
    ''' </summary>
    Public Shared Sub CreateMonthEndBatch(ByVal MonthofStatistics As Date, _
                                          ByVal TempCon As IDbConnection, _
                                          Optional ByVal TempTrans As IDbTransaction = Nothing, _
                                          Optional ByVal Criteria As String = Nothing)
        Try
            'Deleting existing records(if Any);
            Dim SqlStr As String = "Delete from H_Batches where Batchcode in (Select Batchcode From Batches)"
            Dim ActionCommand As New SqlCommand
            ActionCommand = New SqlCommand
            With ActionCommand
                .Connection = CType(TempCon, SqlConnection)
                If TempTrans IsNot Nothing Then
                    .Transaction = CType(TempTrans, SqlTransaction)
                End If
                'Deleting records
                .CommandText = SqlStr
                .CommandType = Data.CommandType.Text
                ' A timeout of 0 lets these full-table statements run without a time limit.
                .CommandTimeout = 0
            End With
            ActionCommand.ExecuteNonQuery()
            ActionCommand.Dispose()
            'Copies batches into MonthEndBatches
            SqlStr = "insert into MonthEndBatches"
            ' Each snapshot row is stamped one month before MonthofStatistics through dateadd, and
            ' the literal is sent in month/day/year form. The insert relies on MonthEndBatches
            ' having the stamp column first and then the same columns as Batches.
            SqlStr &= " select dateadd(m,-1,'" & Format(MonthofStatistics, "MM/dd/yy") & "')as MonthofStatistics,Dvw_Batches.*" & _
            " from (select * from batches where (Stock<>0 or FreeStock<>0) union " & _
            " Select * from H_Batches where (Stock<>0 or FreeStock<>0)) Dvw_Batches"
            If Criteria IsNot Nothing Then
                ' Criteria is inserted as raw SQL on Products, limiting the snapshot to products
                ' it selects. Nothing passed means every product.
                SqlStr &= " where ProductCode in (Select ProductCode from Products where " & Criteria & " )"
            End If
            ActionCommand = New SqlCommand
            With ActionCommand
                .Connection = CType(TempCon, SqlConnection)
                If TempTrans IsNot Nothing Then
                    .Transaction = CType(TempTrans, SqlTransaction)
                End If
                .CommandText = SqlStr
                .CommandType = Data.CommandType.Text
                .CommandTimeout = 0
            End With
            ' A new command is created for the insert; the first one was disposed above.
            ActionCommand.ExecuteNonQuery()
            ActionCommand.Dispose()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Deletes every Batches row except four kept sets. Kept are batches referenced by sale lines
    ''' with series 17 whose bill has a non-empty Referencenumber, and the single highest batch code
    ''' in the table. Also kept are all batches with positive stock, and, for each product with no
    ''' positive-stock batch, its highest batch code. So every product that had a batch keeps at
    ''' least one.
    ''' </summary>
    Public Shared Sub RetainBatch(ByVal MonthofStatistics As Date, _
                                  ByVal TempCon As IDbConnection, _
                                  Optional ByVal TempTrans As IDbTransaction = Nothing)
        ' The delete needs no parameters; the SQL comments inside the string only label the union
        ' branches, and the outer select keeps just BatchCode.
        Try
            'Deleting batches that are not retained
            Dim SqlStr As String = "Delete from Batches where Batchcode not in" & _
            vbNewLine & " (select BatchCode from" & vbNewLine & " (--DcBatchCode" & vbNewLine & _
            " select ProductCode,BatchCode" & vbNewLine & " from SaleInformation " & vbNewLine & _
            " inner join ProductSaleInformation" & vbNewLine & " on ProductSaleInformation.BillNumber=SaleInformation.BillNumber" & _
            vbNewLine & " and ProductSaleInformation.TransactionDate=SaleInformation.BillDate" & vbNewLine & _
            " and ProductSaleInformation.SeriesTransId=17" & vbNewLine & _
            " where isnull(Referencenumber,'')<>''" & vbNewLine & " union" & vbNewLine & " --MaxBatchCode" & _
            vbNewLine & " select null as ProductCode,max(BatchCode) as BatchCode from Batches" & vbNewLine & " union" & _
            vbNewLine & " --Batches with Stock" & vbNewLine & " select ProductCode,BatchCode" & vbNewLine & " from Batches" & vbNewLine & " where(Stock > 0)" & _
            vbNewLine & " union" & vbNewLine & " --Retain Only batch" & vbNewLine & " select ProductCode,Max(BatchCode) " & vbNewLine & " from Batches" & vbNewLine & _
            " where batches.ProductCode not in(select ProductCode" & vbNewLine & " from Batches where Stock>0)" & vbNewLine & " group by ProductCode)x)"
            Dim ActionCommand As New SqlCommand
            With ActionCommand
                .Connection = CType(TempCon, SqlConnection)
                If TempTrans IsNot Nothing Then
                    .Transaction = CType(TempTrans, SqlTransaction)
                End If
                'Deleting records
                .CommandText = SqlStr
                .CommandType = Data.CommandType.Text
                ' No time limit, since the subqueries scan Batches and the sale tables in full.
                .CommandTimeout = 0
            End With
            ActionCommand.ExecuteNonQuery()
            ActionCommand.Dispose()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Returns the highest BatchCode in Batches, or 0 when the table is empty.
    ''' </summary>
    Public Shared Function GetLastBatchCode(ByVal TempCon As IDbConnection, ByVal TempTrans As IDbTransaction) As Long
        Dim ActionCommand As SqlCommand
        Dim LastBatchCode As Integer
        Dim SqlReader As SqlDataReader
        Try
            ActionCommand = New SqlCommand
            With ActionCommand
                .Connection = CType(TempCon, SqlConnection)
                .Transaction = CType(TempTrans, SqlTransaction)
                ' With UPDLOCK inside the caller's transaction, a second caller running this query
                ' waits until the first commits. That lets a caller compute the next code without
                ' a race.
                .CommandText = "Select Max(Batchcode) from Batches with (updlock)"
                .CommandType = Data.CommandType.Text
                .CommandTimeout = 0
            End With
            SqlReader = ActionCommand.ExecuteReader
            If SqlReader.Read Then
                ' MAX over no rows yields one row holding NULL, so LastBatchCode stays at its
                ' default of 0.
                If Not IsDBNull(SqlReader(0)) Then LastBatchCode = CInt(SqlReader(0))
            End If
            SqlReader.Close()
            Return LastBatchCode
        Catch ex As Exception
            Throw ex
        Finally
            If SqlReader.IsClosed = False Then SqlReader.Close()
            ActionCommand.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Returns every batch of one product and location whose description, sale price and MRP equal
    ''' the given values. Item cost, FSF, expiry date and supplier are compared only when their Opt
    ''' flags are set. Rows come newest first.
    ''' </summary>
    Public Shared Function GetMatchedBatch(ByVal PCode As Long, _
                                        ByVal Location As Integer, _
                                        ByVal BatchDescription As String, _
                                        ByVal SalePrice As Double, _
                                        ByVal MRP As Double, _
                                        ByVal ItemCost As Double, _
                                        ByVal ExpiryDate As String, _
                                        ByVal FSF As Double, _
                                        ByVal Supplier As String, _
                                        ByVal OptItemCost As Boolean, _
                                        ByVal optExpiryDate As Boolean, _
                                        ByVal OptFSF As Boolean, _
                                        ByVal OptSupplier As Boolean, _
                                        ByVal TempCon As IDbConnection, _
                                        ByVal TempTrans As IDbTransaction) As DataSet
        Try
            Dim SqlStr As String = "Select * from Batches "
            ' The product and location codes are numeric values appended directly to the SQL text.
            SqlStr &= " where Batches.ProductCode=" & CStr(PCode)
            SqlStr &= " and Batches.LocationId=" & CStr(Location)
            ' Null descriptions in the table and Nothing from the caller both become empty
            ' strings, so they match each other.
            SqlStr &= " and isnull(Batches.BatchDescription,'')=@BatchDescription"
            ' Numeric values are sent as quoted text and compared with a numeric column, relying
            ' on SQL Server's implicit conversion. CStr follows the current culture.
            SqlStr &= " and isnull(SalePrice,0)='" & CStr(SalePrice) & "'"
            SqlStr &= " and isnull(MRP,0)='" & CStr(MRP) & "'"
            ' Each optional filter is added only when its flag is set; a parameter is also added
            ' below only for flags that use one.
            If OptItemCost Then
                SqlStr &= " and isnull(ItemCost,0)='" & CStr(ItemCost) & "'"
            End If
            If OptFSF Then
                SqlStr &= " and isnull(FSF,0)='" & CStr(FSF) & "'"
            End If
            If optExpiryDate Then
                SqlStr &= " and isnull(ExpiryDate,'')=@ExpiryDate"
            End If
            If OptSupplier Then
                SqlStr &= " and isnull(SupplierCode,'')=@Supplier"
            End If
            ' Descending BatchCode puts the most recent matching batch in row 0 of the first
            ' table.
            SqlStr &= " Order by Batches.BatchCode desc"
            Dim Command As New SqlCommand
            With Command
                .Connection = CType(TempCon, SqlConnection)
                .Transaction = CType(TempTrans, SqlTransaction)
                .CommandType = CommandType.Text
                .CommandTimeout = 0
                .CommandText = SqlStr
                ' Nothing arguments are sent as empty strings to match the isnull defaults in the
                ' query.
                .Parameters.AddWithValue("@BatchDescription", If(BatchDescription, String.Empty))
                If optExpiryDate Then .Parameters.AddWithValue("@ExpiryDate", If(ExpiryDate, String.Empty))
                If OptSupplier Then .Parameters.AddWithValue("@Supplier", If(Supplier, String.Empty))
            End With
            Dim DataAdapter As New SqlDataAdapter
            DataAdapter.SelectCommand = Command
            Dim MatchBatchDataSet As New DataSet
            ' Fill opens and closes the connection itself only when it was closed; with an open
            ' connection it uses it as is.
            DataAdapter.Fill(MatchBatchDataSet)
            Return MatchBatchDataSet
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Returns True when at least one batch has positive stock. No transaction is attached to the
    ''' command.
    ''' </summary>
    Public Shared Function CheckStockAvailable(ByVal TempCon As IDbConnection) As Boolean
        Dim ReturnValue As Boolean
        Dim ActionCommand As SqlCommand
        Dim dr As SqlDataReader
        Try
            ActionCommand = New SqlCommand
            With ActionCommand
                .Connection = CType(TempCon, SqlConnection)
                .CommandText = "Select Count(BatchCode) from Batches Where Stock>0"
                .CommandType = Data.CommandType.Text
                .CommandTimeout = 0
            End With
            dr = ActionCommand.ExecuteReader
            If dr.Read Then
                ' COUNT always returns a number, so the null check is a guard; only 0 gives False.
                If IsDBNull(dr(0)) Then
                    ReturnValue = False
                ElseIf dr(0) = 0 Then
                    ReturnValue = False
                Else
                    ReturnValue = True
                End If
            End If
            dr.Close()
            Return ReturnValue
        Catch ex As Exception
            Throw ex
        Finally
            If dr.IsClosed = False Then
                dr.Close()
            End If
            ActionCommand.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Loads the batch by code, recomputes all stock and free stock values, and saves the batch
    ''' through the base class's Update. A missing batch raises BatchNotFoundException from the
    ''' constructor.
    ''' </summary>
    Public Shared Function UpdateStockValue(ByVal Batchcode As Long, _
                                            ByVal ItemcostPercentage As Double, _
                                            ByVal TempCon As IDbConnection, _
                                            Optional ByVal TempTrans As IDbTransaction = Nothing)
        Try
            ' IsLockRequired is False, so the row is read without UPDLOCK, and the history table
            ' is not searched.
            Dim BatchMaster As New Batch("BatchCode=" & CStr(Batchcode), TempCon, TempTrans, False)
            BatchMaster.UpdateStockValue(ItemcostPercentage)
            BatchMaster.Update()
        Catch ex As Exception
            Throw ex
        Finally

        End Try
    End Function
    ''' <summary>
    ''' Inserts a batch row copied from one transaction line unless a batch with BatchCode already
    ''' exists. TransactionMode 1 reads from dvw_ProductSaleInformation and any other value reads
    ''' from dvw_PurchaseTrans. Stock, FreeStock and DiscStock come from the arguments; every other
    ''' column, including Batchcode, comes from the view row.
    ''' </summary>
    Public Shared Function CreateNewBatch(ByVal BatchCode As Integer, _
                                          ByVal TransactionId As Integer, _
                                          ByVal TransactionMode As Short, _
                                          ByVal Stock As Double, _
                                          ByVal FreeStock As Double, _
                                          Optional ByVal DiscStock As Double = 0, _
                                          Optional ByVal Con As IDbConnection = Nothing, _
                                          Optional ByVal Trans As IDbTransaction = Nothing)
        Dim ActionCommand As IDbCommand
        Try
            Dim Querystring As New StringBuilder
            ActionCommand = New SqlCommand
            ActionCommand.Connection = Con
            If Trans IsNot Nothing Then
                ActionCommand.Transaction = Trans
            End If
            ActionCommand.CommandType = CommandType.Text
            ActionCommand.CommandTimeout = 0
            'Building SelectQuery
            If TransactionMode = 1 Then
                ' The BatchCode argument only gates the insert; the inserted code is the view
                ' row's Batchcode.
                Querystring.Append("if not exists(select BatchCode from Batches where BatchCode=" & CStr(BatchCode) & ") ")
                Querystring.Append(" insert into Batches(Batchcode,ProductCode,Stock,FreeStock,DisStock,BatchDescription,")
                Querystring.Append(" ExpiryDate,PurchaseTaxCode,PurchasePrice,PurchaseUnit,SalesTaxCode,SalePrice,SaleUnit,MRP,ItemCost,LocationId)")
                ' Quantities are embedded as text using CStr, so a decimal separator other than a
                ' period would change the SQL.
                Querystring.Append(" select Batchcode,ProductCode," & CStr(Stock) & " as stock," & _
                CStr(FreeStock) & " as FreeStock," & CStr(DiscStock) & " as DiscStock,BatchDescription,ExpiryDate,")
                Querystring.Append(" PurchaseTaxCode, PurchasePrice, PurchaseUnit, SalesTaxCode, SalePrice, SaleUnit, MRP, ItemCost, LocationId")
                ' A TransactionId with no view row makes the select empty, so nothing is inserted
                ' and no error is raised.
                Querystring.Append(" from dvw_ProductSaleInformation where Id=" & CStr(TransactionId))
                ActionCommand.CommandText = Querystring.ToString
                ActionCommand.ExecuteNonQuery()
            Else
                ' Same statement as the mode 1 branch except for the source view.
                Querystring.Append("if not exists(select BatchCode from Batches where BatchCode=" & CStr(BatchCode) & ") ")
                Querystring.Append(" insert into Batches(Batchcode,ProductCode,Stock,FreeStock,DisStock,BatchDescription,")
                Querystring.Append(" ExpiryDate,PurchaseTaxCode,PurchasePrice,PurchaseUnit,SalesTaxCode,SalePrice,SaleUnit,MRP,ItemCost,LocationId)")
                Querystring.Append(" select Batchcode,ProductCode," & CStr(Stock) & " as stock," & _
                CStr(FreeStock) & " as FreeStock," & CStr(DiscStock) & " as DiscStock,BatchDescription,ExpiryDate,")
                Querystring.Append(" PurchaseTaxCode, PurchasePrice, PurchaseUnit, SalesTaxCode, SalePrice, SaleUnit, MRP, ItemCost, LocationId")
                Querystring.Append(" from dvw_PurchaseTrans where Id=" & CStr(TransactionId))
                ActionCommand.CommandText = Querystring.ToString
                ActionCommand.CommandText = Querystring.ToString
                ActionCommand.ExecuteNonQuery()
            End If
        Catch ex As Exception
            Throw ex
        Finally
            ActionCommand.Dispose()
        End Try
    End Function
    ''' <summary>
    ''' Sets six Products columns from each product's latest batch with nonzero stock, the one with
    ''' the highest BatchCode. These are MRP, PurchasePrice, PurchaseUnit, PurchaseTaxCode,
    ''' SalePrice and SaleUnit. A product that has batches but none with nonzero stock gets NULL,
    ''' because its subquery returns no row; products without batches are left alone.
    ''' </summary>
    Public Shared Function UpdateLastBatchInfo(ByVal TempCon As IDbConnection, ByVal TempTrans As IDbTransaction)
        Dim ActionCommand As SqlCommand
        Dim QueryString As StringBuilder
        Try

            ' One command carries all six updates in turn, each on the caller's transaction.
            ActionCommand = New SqlCommand
            With ActionCommand
                .Connection = CType(TempCon, SqlConnection)
                .Transaction = CType(TempTrans, SqlTransaction)
                .CommandTimeout = 0
                .CommandType = Data.CommandType.Text
            End With

            ' The builder is cleared with Remove before each block, so each CommandText holds
            ' exactly one update.
            QueryString = New StringBuilder
            'MRP
            QueryString.Append(" update Products set MRP= (select MRP from (select MaxBatch.ProductCode,Batches.MRP")
            QueryString.Append(vbNewLine)
            ' MaxBatch picks the highest code per product among nonzero-stock batches; the join
            ' back to Batches fetches that batch's value.
            QueryString.Append(" from (select Batches.ProductCode,max(Batches.BatchCode) as BatchCode")
            QueryString.Append(vbNewLine)
            QueryString.Append(" from Batches where batches.stock<>0 ")
            QueryString.Append(vbNewLine)
            QueryString.Append(" group by Batches.ProductCode)MaxBatch")
            QueryString.Append(vbNewLine)
            QueryString.Append(" inner join Batches")
            QueryString.Append(vbNewLine)
            QueryString.Append(" on Batches.BatchCode=MaxBatch.BatchCode)X where x.ProductCode=Products.ProductCode)")
            QueryString.Append(vbNewLine)
            ' Restricting to products present in Batches keeps products without any batch from
            ' being set to NULL.
            QueryString.Append(" where ProductCode in (Select ProductCode from Batches)")
            ActionCommand.CommandText = QueryString.ToString
            ActionCommand.ExecuteNonQuery()

            'Purchase Price
            QueryString.Remove(0, QueryString.Length)
            ' The same statement shape follows for each remaining column; only the selected column
            ' changes.
            QueryString.Append("update Products set PurchasePrice= (select PurchasePrice from (select MaxBatch.ProductCode,Batches.PurchasePrice")
            QueryString.Append(vbNewLine)
            QueryString.Append(" from (select Batches.ProductCode,max(Batches.BatchCode) as BatchCode")
            QueryString.Append(vbNewLine)
            QueryString.Append(" from Batches where batches.stock<>0 ")
            QueryString.Append(vbNewLine)
            QueryString.Append(" group by Batches.ProductCode)MaxBatch")
            QueryString.Append(vbNewLine)
            QueryString.Append(" inner join Batches")
            QueryString.Append(vbNewLine)
            QueryString.Append(" on Batches.BatchCode=MaxBatch.BatchCode)X where x.ProductCode=Products.ProductCode)")
            QueryString.Append(vbNewLine)
            QueryString.Append(" where ProductCode in (Select ProductCode from Batches)")
            ActionCommand.CommandText = QueryString.ToString
            ActionCommand.ExecuteNonQuery()
            'Purchase Unit
            QueryString.Remove(0, QueryString.Length)
            QueryString.Append(" update Products set PurchaseUnit= (select PurchaseUnit from (select MaxBatch.ProductCode,Batches.PurchaseUnit")
            QueryString.Append(vbNewLine)
            QueryString.Append(" from (select Batches.ProductCode,max(Batches.BatchCode) as BatchCode")
            QueryString.Append(vbNewLine)
            QueryString.Append(" from Batches where batches.stock<>0 ")
            QueryString.Append(vbNewLine)
            QueryString.Append(" group by Batches.ProductCode)MaxBatch")
            QueryString.Append(vbNewLine)
            QueryString.Append(" inner join Batches")
            QueryString.Append(vbNewLine)
            QueryString.Append(" on Batches.BatchCode=MaxBatch.BatchCode)X where x.ProductCode=Products.ProductCode)")
            QueryString.Append(vbNewLine)
            QueryString.Append(" where ProductCode in (Select ProductCode from Batches)")
            ActionCommand.CommandText = QueryString.ToString
            ActionCommand.ExecuteNonQuery()

            'Purchase Tax Code
            QueryString.Remove(0, QueryString.Length)
            QueryString.Append(" update Products set PurchaseTaxCode= (select PurchaseTaxCode from (select MaxBatch.ProductCode,Batches.PurchaseTaxCode")
            QueryString.Append(vbNewLine)
            QueryString.Append(" from (select Batches.ProductCode,max(Batches.BatchCode) as BatchCode")
            QueryString.Append(vbNewLine)
            QueryString.Append(" from Batches where batches.stock<>0 ")
            QueryString.Append(vbNewLine)
            QueryString.Append(" group by Batches.ProductCode)MaxBatch")
            QueryString.Append(vbNewLine)
            QueryString.Append(" inner join Batches")
            QueryString.Append(vbNewLine)
            QueryString.Append(" on Batches.BatchCode=MaxBatch.BatchCode)X where x.ProductCode=Products.ProductCode)")
            QueryString.Append(vbNewLine)
            QueryString.Append(" where ProductCode in (Select ProductCode from Batches)")
            ActionCommand.CommandText = QueryString.ToString
            ActionCommand.ExecuteNonQuery()
            'Sale Price
            QueryString.Remove(0, QueryString.Length)
            QueryString.Append(" update Products set SalePrice= (select SalePrice from (select MaxBatch.ProductCode,Batches.SalePrice")
            QueryString.Append(vbNewLine)
            QueryString.Append(" from (select Batches.ProductCode,max(Batches.BatchCode) as BatchCode")
            QueryString.Append(vbNewLine)
            QueryString.Append(" from Batches where batches.stock<>0 ")
            QueryString.Append(vbNewLine)
            QueryString.Append(" group by Batches.ProductCode)MaxBatch")
            QueryString.Append(vbNewLine)
            QueryString.Append(" inner join Batches")
            QueryString.Append(vbNewLine)
            QueryString.Append(" on Batches.BatchCode=MaxBatch.BatchCode)X where x.ProductCode=Products.ProductCode)")
            QueryString.Append(vbNewLine)
            QueryString.Append(" where ProductCode in (Select ProductCode from Batches)")
            ActionCommand.CommandText = QueryString.ToString
            ActionCommand.ExecuteNonQuery()
            'SaleUnit
            QueryString.Remove(0, QueryString.Length)
            QueryString.Append(" update Products set SaleUnit= (select SaleUnit from (select MaxBatch.ProductCode,Batches.SaleUnit ")
            QueryString.Append(vbNewLine)
            QueryString.Append(" from (select Batches.ProductCode,max(Batches.BatchCode) as BatchCode ")
            QueryString.Append(vbNewLine)
            QueryString.Append(" from Batches where batches.stock<>0 ")
            QueryString.Append(vbNewLine)
            QueryString.Append(" group by Batches.ProductCode)MaxBatch ")
            QueryString.Append(vbNewLine)
            QueryString.Append(" inner join Batches ")
            QueryString.Append(vbNewLine)
            QueryString.Append(" on Batches.BatchCode=MaxBatch.BatchCode)X where x.ProductCode=Products.ProductCode)")
            QueryString.Append(vbNewLine)
            QueryString.Append(" where ProductCode in (Select ProductCode from Batches)")
            ActionCommand.CommandText = QueryString.ToString
            ActionCommand.ExecuteNonQuery()
            'SalesTaxCode
            QueryString.Remove(0, QueryString.Length)
            QueryString.Append(" update Products set SalesTaxCode= (select SalesTaxCode from (select MaxBatch.ProductCode,Batches.SalesTaxCode ")
            QueryString.Append(vbNewLine)
            QueryString.Append(" from (select Batches.ProductCode,max(Batches.BatchCode) as BatchCode ")
            QueryString.Append(vbNewLine)
            QueryString.Append(" from Batches where batches.stock<>0 ")
            QueryString.Append(vbNewLine)
            QueryString.Append(" group by Batches.ProductCode)MaxBatch")
            QueryString.Append(vbNewLine)
            QueryString.Append(" inner join Batches")
            QueryString.Append(vbNewLine)
            QueryString.Append(" on Batches.BatchCode=MaxBatch.BatchCode)X where x.ProductCode=Products.ProductCode)")
            QueryString.Append(vbNewLine)
            QueryString.Append(" where ProductCode in (Select ProductCode from Batches)")
            ActionCommand.CommandText = QueryString.ToString
            ' The six updates are independent, so their order does not affect the results.
            ActionCommand.ExecuteNonQuery()
        Catch ex As Exception
            Throw ex
        Finally

        End Try
    End Function
    ''' <summary>
    ''' Builds an XML string describing one product. It holds a batch element per row from
    ''' dsp_BatchDetails followed by a FreeScheme element per row from dsp_FreeSchemeDetails, all
    ''' under one batches root. It uses Con as given, without a transaction.
    ''' </summary>
    Public Shared Function GetBatchXML(ByVal PCode As Integer, _
                                     ByVal Con As SqlClient.SqlConnection) As String
        Dim ActionCommand As SqlClient.SqlCommand
        Dim DataAdapter As SqlClient.SqlDataAdapter
        Dim Ds As DataSet
        Dim RCount As Short
        Dim I As Integer
        Dim XmlStr As String

        Dim Xdoc As New Xml.XmlDocument
        Dim Xele As Xml.XmlElement
        Try
            'Batches
            ActionCommand = New SqlClient.SqlCommand
            DataAdapter = New SqlClient.SqlDataAdapter
            Ds = New DataSet
            ActionCommand.Connection = Con
            ' Columns are later read by position 0 to 8, so the attribute mapping depends on the
            ' procedure's column order.
            ActionCommand.CommandText = "dsp_BatchDetails"
            ActionCommand.CommandType = CommandType.StoredProcedure
            ActionCommand.Parameters.AddWithValue("@PCode", PCode)
            DataAdapter.SelectCommand = ActionCommand
            DataAdapter.Fill(Ds)

            ' Both result sets are appended to this one root element.
            Xdoc.LoadXml("<batches/>")
            I = Ds.Tables(0).Rows.Count
            If I > 0 Then
                For RCount = 0 To I - 1
                    Xele = Xdoc.CreateElement("batch")
                    ' CStr on a DBNull column raises an exception, so every listed column must
                    ' hold a value.
                    Xele.SetAttribute("Divisionname", CStr(Ds.Tables(0).Rows(RCount).Item(0)))
                    Xele.SetAttribute("DivisionCode", CStr(Ds.Tables(0).Rows(RCount).Item(1)))
                    Xele.SetAttribute("Productcode", CStr(Ds.Tables(0).Rows(RCount).Item(2)))
                    Xele.SetAttribute("Rate", CStr(Ds.Tables(0).Rows(RCount).Item(3)))
                    Xele.SetAttribute("MRP", CStr(Ds.Tables(0).Rows(RCount).Item(4)))
                    Xele.SetAttribute("salestaxcode", CStr(Ds.Tables(0).Rows(RCount).Item(5)))
                    Xele.SetAttribute("BatchDescription", CStr(Ds.Tables(0).Rows(RCount).Item(6)))
                    Xele.SetAttribute("PurchaseUnit", CStr(Ds.Tables(0).Rows(RCount).Item(7)))
                    Xele.SetAttribute("PurchaseTaxCode", CStr(Ds.Tables(0).Rows(RCount).Item(8)))
                    Xdoc.DocumentElement.AppendChild(Xele)
                Next
            End If

            'Schemes
            ActionCommand = New SqlClient.SqlCommand
            ' The same adapter is reused with a new command; a fresh DataSet keeps the first
            ' result out of this one.
            ActionCommand.Connection = Con
            ActionCommand.CommandText = "dsp_FreeSchemeDetails"
            ActionCommand.CommandType = CommandType.StoredProcedure
            ActionCommand.Parameters.AddWithValue("@PCode", PCode)
            DataAdapter.SelectCommand = ActionCommand
            Ds = New DataSet
            DataAdapter.Fill(Ds)
            I = Ds.Tables(0).Rows.Count
            If I > 0 Then
                For RCount = 0 To I - 1
                    Xele = Xdoc.CreateElement("FreeScheme")
                    ' Column 3 holds either an amount or a percentage. A value of 0 is written as
                    ' DiscountAmount "0" with a blank percentage; any other value is written as
                    ' DiscountPercentage with a blank amount.
                    If Ds.Tables(0).Rows(RCount).Item(3) = 0 Then
                        Xele.SetAttribute("DiscountAmount", CStr(Ds.Tables(0).Rows(RCount).Item(3)))
                        Xele.SetAttribute("DiscountPercentage", " ")
                    Else
                        Xele.SetAttribute("DiscountPercentage", CStr(Ds.Tables(0).Rows(RCount).Item(3)))
                        Xele.SetAttribute("DiscountAmount", " ")
                    End If
                    Xele.SetAttribute("FreeProduct", CStr(Ds.Tables(0).Rows(RCount).Item(0)))
                    Xele.SetAttribute("Qty", CStr(Ds.Tables(0).Rows(RCount).Item(1)))
                    Xele.SetAttribute("FreeQuantity", CStr(Ds.Tables(0).Rows(RCount).Item(2)))
                    Xdoc.DocumentElement.AppendChild(Xele)
                Next
            Else
                XmlStr = "-No Category -"
            End If
            ' The returned text is always the serialized document, so a product with no batches
            ' and no schemes returns an empty batches root.
            XmlStr = Xdoc.OuterXml
            Return XmlStr
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Sends the whole product list document to dsp_GetStockStatus as text and returns a Products
    ''' document with one Product element per result row.
    ''' </summary>
    Public Shared Function GetStock4OrderedProducts(ByVal ProductXML As Xml.XmlDocument, ByVal Con As SqlClient.SqlConnection) As String
        Dim ActionCommand As SqlClient.SqlCommand
        Dim DataAdapter As SqlClient.SqlDataAdapter
        Dim Ds As DataSet
        Dim RCount As Short
        Dim Xdoc As New Xml.XmlDocument
        Dim Xele As Xml.XmlElement
        Try
            ActionCommand = New SqlClient.SqlCommand
            DataAdapter = New SqlClient.SqlDataAdapter
            Ds = New DataSet
            ActionCommand.Connection = Con
            ActionCommand.CommandText = "dsp_GetStockStatus"
            ActionCommand.CommandType = CommandType.StoredProcedure
            ' The procedure receives the XML as a string; the shape it expects is defined by the
            ' procedure.
            ActionCommand.Parameters.AddWithValue("@ProductXML", ProductXML.OuterXml)

            DataAdapter.SelectCommand = ActionCommand
            DataAdapter.Fill(Ds)

            Xdoc.LoadXml("<Products></Products>")
            For RCount = 0 To Ds.Tables(0).Rows.Count - 1
                Xele = Xdoc.CreateElement("Product")
                ' Columns are read by name here, so the procedure must return ProductCode,
                ' ProductName and StockStatus.
                Xele.SetAttribute("ProductCode", CStr(Ds.Tables(0).Rows(RCount).Item("ProductCode")))
                Xele.SetAttribute("ProductName", CStr(Ds.Tables(0).Rows(RCount).Item("ProductName")))
                Xele.SetAttribute("StockStatus", CStr(Ds.Tables(0).Rows(RCount).Item("StockStatus")))
                Xdoc.DocumentElement.AppendChild(Xele)
            Next
            ' With no rows the result is the Products root with no children.
            Return Xdoc.OuterXml
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Loads the batch by code, recomputes only its free stock values, and saves it through Update.
    ''' Main stock values are written back with whatever the load returned.
    ''' </summary>
    Public Shared Function UpdateFreestockValue(ByVal Batchcode As Long, _
                                            ByVal ItemcostPercentage As Double, _
                                            ByVal TempCon As IDbConnection, _
                                            Optional ByVal TempTrans As IDbTransaction = Nothing)
        Try
            ' The row is read without UPDLOCK; a missing or duplicated code raises the
            ' constructor's exceptions.
            Dim BatchMaster As New Batch("BatchCode=" & CStr(Batchcode), TempCon, TempTrans, False)
            ' The private instance method is reachable here because the shared function belongs to
            ' the same class.
            BatchMaster.UpdateFreestockValue(ItemcostPercentage)
            BatchMaster.Update()
        Catch ex As Exception
            Throw ex
        Finally

        End Try
    End Function
End Class
