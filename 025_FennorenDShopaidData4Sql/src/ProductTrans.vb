Imports System.Data.SqlClient
Imports Fennoren.DShopaid.Exceptions
''' <summary>
''' Data access for ProductTrans monthly statistics rows on SQL Server. Instances load one row. The
''' shared methods run set-based updates whose queries match rows on ProductCode and
''' MonthofStatistics.
''' </summary>
<Serializable()> Public Class ProductTrans
    Inherits GenericProductTrans


    ''' <summary>
    ''' Binds the object to a connection and an optional transaction without loading any row.
    ''' </summary>
    Public Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Me.ActionCommand = New SqlClient.SqlCommand
        Me.ConnectionType = DBConnectionType.MSSQL
    End Sub

    ''' <summary>
    ''' Loads the row matching Condition at once. The constructor fails with the not-found or
    ''' overflow exception unless exactly one row matches. A lock requested through IsLockRequired
    ''' only lasts past this call when a Transaction is given.
    ''' </summary>
    Public Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.ActionCommand = New SqlClient.SqlCommand
        Me.ConnectionType = DBConnectionType.MSSQL
        ' Every failure of the load leaves the constructor as an exception. A caller that gets an
        ' instance back therefore knows that exactly one row matched Condition and was mapped into
        ' the fields.
        Try
            ' Nothing is passed because the override ignores its Reader argument. It runs its own
            ' select and hands the open reader to the base mapping itself.
            Me.SetFieldValuesToFieldMembers(Nothing)
        Catch ex As ProductTransNotFoundException
            ' The not-found exception reaches the caller with its own type, so callers can catch
            ' it apart from other failures.
            Throw ex
        Catch ex As ProductTransOverflowException
            ' The overflow case, meaning more than one row matched Condition, also keeps its own
            ' type for the caller.
            Throw ex
        Catch ex As System.Exception
            ' Any other failure, such as a SQL error from a malformed Condition, reaches the
            ' caller as it is. The two specific handlers sit above this one because a general
            ' handler placed first would take their exceptions.
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Loads the single ProductTrans row selected by Condition. Exactly one row is required: none
    ''' raises ProductTransNotFoundException and a second raises ProductTransOverflowException.
    ''' </summary>
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        ' This local command hides the inherited ActionCommand member for the rest of the method.
        ' It is created on each call and disposed on every path, so the member command set by the
        ' constructors is never used for the load.
        Dim ActionCommand As SqlCommand

        ' The reader over the select result keeps the connection busy until it is closed. That is
        ' why every branch below closes it before leaving.
        Dim ResultReader As SqlDataReader
        ' Holds the built select text. The two variants differ only in the table hint.
        Dim SQLSelect As String
        ' The query and both row-count checks sit inside one Try. The Finally block below then
        ' releases the reader and the command whichever exception leaves.
        Try
            ' UPDLOCK keeps an update lock on the selected rows until the enclosing transaction
            ' ends, so no other session can take an update lock on them in the meantime. With no
            ' Transaction the select runs on its own and the lock is gone as soon as it finishes.
            If Me.IsLockRequired Then
                ' Table names the table that is read, and Condition is pasted in as raw SQL.
                ' Condition must therefore be a complete predicate, such as a test on ProductCode
                ' and MonthofStatistics. An empty Condition leaves the statement ending in WHERE,
                ' which the server rejects.
                SQLSelect = "SELECT * FROM " & Table & " WITH (UPDLOCK) WHERE " & Me.Condition
            Else
                ' Same select without the hint. Other sessions can change the row as soon as it
                ' has been read.
                SQLSelect = "SELECT * FROM " & Table & " WHERE " & Me.Condition
            End If
            ' The command uses the stored Connection. That connection must already be open,
            ' because ExecuteReader does not open it.
            ActionCommand = New SqlClient.SqlCommand(SQLSelect, Connection)
            ' The transaction is assigned even when it is Nothing. The command then runs outside
            ' any transaction.
            ActionCommand.Transaction = Transaction
            ' Sends the select and returns a forward-only reader positioned before the first row.
            ResultReader = ActionCommand.ExecuteReader
            ' HasRows separates the zero-row case from one or more rows without consuming a row.
            If ResultReader.HasRows Then
                ' HasRows is already true, so this Read lands on the first row and its return
                ' value is not needed.
                ResultReader.Read()
                ' The base class maps the first row before the second Read checks for a duplicate.
                ' When the overflow exception is thrown, the fields already hold that first row.
                MyBase.SetFieldValuesToFieldMembers(ResultReader)
                ' A second successful Read means Condition matched at least two rows. Only
                ' existence is tested, so two matches and fifty matches raise the same overflow
                ' exception.
                If ResultReader.Read = True Then
                    ' The reader is closed before the exception so the connection is free again
                    ' for the caller's next command.
                    ResultReader.Close()
                    ActionCommand.Dispose()
                    ' Carries Condition so the caller can see which filter matched too many rows.
                    Throw New Fennoren.DShopaid.ProductTransOverflowException(Me.Condition)
                End If
                ' Exactly one row matched. The reader and command are released on this normal
                ' path.
                ResultReader.Close()
                ActionCommand.Dispose()
            Else
                ' Zero rows matched. The fields stay as the base left them, and the reader is
                ' closed before the exception is raised.
                ResultReader.Close()
                ActionCommand.Dispose()
                ' Carries Condition so the caller can see which filter matched nothing.
                Throw New Fennoren.DShopaid.ProductTransNotFoundException(Me.Condition)
            End If

        Catch ex As ProductTransNotFoundException
            ' Rethrown unchanged. The Finally block below still runs before the exception reaches
            ' the constructor.
            Throw ex
        Catch ex As ProductTransOverflowException
            Throw ex
        Catch ex As System.Exception
            Throw ex
        Finally
            ' On the normal and the two counted paths the reader is already closed. This test
            ' therefore only closes it when some other exception left it open, for example one
            ' raised inside the base mapping.
            If Not ResultReader.IsClosed Then
                ResultReader.Close()
            End If
            ' Repeats the Dispose already done on the normal paths. A second Dispose on the same
            ' command has no further effect.
            ActionCommand.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Returns the earliest MonthofStatistics when bStartDate is True and the latest otherwise, as
    ''' a string.
    ''' </summary>
    Public Shared Function GetLastMonthTrans(ByVal con As System.Data.IDbConnection, Optional ByVal Trans As System.Data.IDbTransaction = Nothing, Optional ByVal bStartDate As Boolean = False) As String
        ' The method is shared, so it cannot reach any instance command. It builds its own command
        ' for this one query.
        Dim ActionCommand As SqlClient.SqlCommand
        Dim strSelect As String
        Try
            ' The flag picks the aggregate: True asks for the earliest stored month and False for
            ' the latest. This switch is the only difference between the two queries.
            If bStartDate = True Then
                ' An empty table gives DBNull, which CStr cannot convert; it is returned as "".
                strSelect = "select min(MonthofStatistics) from ProductTrans"
            Else
                ' Over rows for three different months, max returns the most recent of the three,
                ' and min in the other branch returns the oldest. Both read the whole table,
                ' whatever the product.
                strSelect = "select max(MonthofStatistics) from ProductTrans"
            End If
            ' A fresh command is created on each call, and its properties are set one by one
            ' below.
            ActionCommand = New SqlClient.SqlCommand

            ActionCommand.Connection = con
            ' With a text command type, the string is sent as a SQL batch rather than as a
            ' procedure name.
            ActionCommand.CommandType = CommandType.Text
            ' A CommandTimeout of 0 makes ADO.NET wait without limit. Every command in this class
            ' uses it because the rollups touch whole tables.
            ActionCommand.CommandTimeout = 0
            ' The chosen aggregate query becomes the command text. Nothing else in the command
            ' depends on bStartDate.
            ActionCommand.CommandText = strSelect
            ' When con has a pending local transaction, SqlClient only runs a command that carries
            ' that transaction, so Trans must be that one.
            If Not Trans Is Nothing Then
                ActionCommand.Transaction = Trans
            End If

            Dim strresult As String
            ' An aggregate without GROUP BY always yields one row. On an empty table ExecuteScalar
            ' therefore returns DBNull rather than Nothing, and that is the case tested next.
            Dim Result As Object = ActionCommand.ExecuteScalar
            ' CStr formats the stored date using the current culture. The text the caller receives
            ' follows the machine's settings and has to be parsed back with the same culture.
            If IsDBNull(Result) Then strresult = "" Else strresult = CStr(Result)

            ' The result is either the formatted date or an empty string, and callers must handle
            ' the empty case before parsing.
            Return strresult

        Catch ex As Exception 'An error has occurred
            ' Passes any SQL or conversion error on to the caller.
            Throw ex
        End Try


    End Function
    ''' <summary>
    ''' True when any row has MonthOfStatistics equal to the given date. The date goes into the SQL
    ''' without its time part, so only rows stored with that same date match, not other days of the
    ''' month. No transaction is set on the command, so this cannot run on a connection that has one
    ''' pending.
    ''' </summary>
    Public Shared Function IsMonthTransExists(ByVal MonthOfStatistics As Date, ByVal Con As System.Data.IDbConnection) As Boolean
        Dim ActionCommand As SqlClient.SqlCommand
        ' Stays False unless the single status row is read and holds 1.
        Dim blnresult As Boolean
        Dim objValue As SqlClient.SqlDataReader
        Dim strSelect As String
        Try
            ' EXISTS only asks whether a qualifying row is present. The selected column and the
            ' TOP 1 therefore have no effect on the answer.
            strSelect = "if exists(select top 1 ProductCode "
            strSelect = strSelect & " from ProductTrans"
            ' The date becomes a month-first literal with a two-digit year, and the server
            ' converts it for the comparison. How it is read depends on the session's date format
            ' and its two-digit year cutoff.
            strSelect = strSelect & " where MonthOfStatistics='" & Format(MonthOfStatistics, "MM/dd/yy") & "')"
            ' The IF/ELSE batch returns exactly one single-column row holding 1 or 0. The caller
            ' reads a flag instead of counting a rowset.
            strSelect = strSelect & " select 1 as status "
            strSelect = strSelect & " else "
            strSelect = strSelect & " select 0 as status"
            ' A new command is built for each call, on Con alone.
            ActionCommand = New SqlClient.SqlCommand
            With ActionCommand
                .Connection = Con
                .CommandText = strSelect
                .CommandType = CommandType.Text
                ' A timeout of 0 removes the client-side limit for this lookup, as for the
                ' updates.
                .CommandTimeout = 0
            End With
            ' ExecuteReader is used rather than ExecuteScalar. The reader is read once here and
            ' closed in the Finally block.
            objValue = ActionCommand.ExecuteReader
            ' The query always returns one row holding 1 or 0. The False default only stands if
            ' that row cannot be read.
            If objValue.Read AndAlso Not IsDBNull(objValue(0)) Then
                ' CBool turns a status of 1 into True and 0 into False.
                blnresult = CBool(objValue(0))
            End If
            ' The value is returned from inside the Try, so the Finally block runs after it has
            ' been taken.
            Return blnresult
        Catch ex As Exception
            ' Passes SQL errors on to the caller, such as a date literal the server cannot
            ' convert.
            Throw ex
        Finally
            ' The command is disposed and the reader closed on every exit path, including after
            ' the Return above.
            ActionCommand.Dispose()
            objValue.Close()
        End Try
    End Function
    ''' <summary>
    ''' True when any row has a MonthOfStatistics later than the given date. The grouping yields one
    ''' row per later month, so the exists holds as soon as one later month is stored. Like
    ''' IsMonthTransExists, it takes no transaction.
    ''' </summary>
    Public Shared Function IsPreviousMonthTrans(ByVal MonthOfStatistics As Date, ByVal Con As System.Data.IDbConnection) As Boolean
        Dim ActionCommand As SqlClient.SqlCommand
        Dim blnresult As Boolean
        Dim objValue As SqlClient.SqlDataReader
        Dim strSelect As String
        Try
            ' MAX within each MonthOfStatistics group is just that group's month, so the subquery
            ' lists each later month once. With two later months stored it yields two rows and the
            ' EXISTS holds; with none it yields no rows and the ELSE returns 0.
            strSelect = "if exists(select max(MonthOfStatistics) as MaxTransDate"
            ' The comparison is strict. Rows stored exactly on the given date do not count; only
            ' later ones do.
            strSelect = strSelect & " from ProductTrans where MonthOfStatistics>'" & Format(MonthOfStatistics, "MM/dd/yy") & "'"
            strSelect = strSelect & " group by MonthOfStatistics)"
            ' Both branches return one row, so the reader below always has a status to read.
            strSelect = strSelect & " select 1 as status"
            strSelect = strSelect & " else "
            strSelect = strSelect & " select 0 as Status"
            ActionCommand = New SqlClient.SqlCommand
            With ActionCommand
                .Connection = Con
                .CommandText = strSelect
                .CommandType = CommandType.Text
                .CommandTimeout = 0
            End With
            ' The reader is opened for the one status row that the batch returns.
            objValue = ActionCommand.ExecuteReader
            ' Reads the single status row. A NULL there would leave the result False, but neither
            ' branch produces one.
            If objValue.Read AndAlso Not IsDBNull(objValue(0)) Then
                blnresult = CBool(objValue(0))
            End If
            ' Returned from inside the Try, so the Finally block runs after the value is taken.
            Return blnresult
        Catch ex As Exception
            ' Passes SQL errors on to the caller unchanged.
            Throw ex
        Finally
            ' The command is disposed and the reader closed on every exit path.
            ActionCommand.Dispose()
            objValue.Close()
        End Try
    End Function
    ''' <summary>
    ''' Rebuilds month-start figures for every ProductTrans row of MonthofStatistics from the
    ''' current Batches table. The statements run in a fixed order: OpeningStock, then the batch
    ''' unit repairs, the gross values, the taxes on those gross values, the net values, and last
    ''' the per-product sums that read them. Moving a step ahead of one it reads gives stale or zero
    ''' results. Every Batches statement here covers all batches, not only products that have a row
    ''' for this month.
    ''' </summary>
    Public Shared Function UpdateOpeningStock(ByVal MonthofStatistics As Date, ByVal ItemcostPercentage As Double, ByVal TempCon As System.Data.IDbConnection, Optional ByVal TempTrans As System.Data.IDbTransaction = Nothing)
        'Used for month start updation process only.
        Dim ActionCommand As System.Data.SqlClient.SqlCommand
        ' One string variable is reused for every statement, and one command carries them all.
        ' Each statement therefore keeps the connection, transaction and timeout that are set once
        ' below.
        Dim strUpdate As String
        Try
            ' The correlated subquery runs for each ProductTrans row of the month and reads all of
            ' that product's batches, so a product with three batches of 10, 20 and 10 starts at
            ' 40.
            strUpdate = "Update ProductTrans" & vbCrLf
            ' Starts from current stock: the sum of Stock over the product's batches, or 0 when it
            ' has none.
            strUpdate = strUpdate & " set OpeningStock=(select isnull(sum(Stock),0) from Batches where ProductCode=ProductTrans.ProductCode)" & vbCrLf
            ' Every ProductTrans statement here is limited to rows whose MonthofStatistics equals
            ' the given date exactly. Rows of other months are never touched.
            strUpdate = strUpdate & " where MonthofStatistics='" & Format(MonthofStatistics, "MM/dd/yy") & "'" & vbCrLf
            ActionCommand = New System.Data.SqlClient.SqlCommand
            With ActionCommand
                ' When TempTrans is given, every statement of the run joins it. The caller can
                ' then commit or roll back the whole rebuild as one unit.
                .Connection = TempCon
                If Not TempTrans Is Nothing Then
                    .Transaction = TempTrans
                End If
                .CommandText = strUpdate
                .CommandType = CommandType.Text
                .CommandTimeout = 0
            End With
            ' After this first statement OpeningStock holds current batch stock, which the
            ' walk-back statement next reads.
            ActionCommand.ExecuteNonQuery()
            ' Walks current stock back to the start of the month using the movements already
            ' stored on this month's row. Quantities that left stock are added back and quantities
            ' that came in are taken off. With current stock 40, SaleQuantity 25 and
            ' PurchaseQuantity 30, OpeningStock becomes 40 + 25 - 30 = 35. This relies on the
            ' statement above having just reset OpeningStock to current stock; a second run of
            ' this statement alone would apply the movements twice.
            strUpdate = "Update ProductTrans" & vbCrLf
            strUpdate = strUpdate & " set OpeningStock=OpeningStock" & vbCrLf
            ' Each movement is wrapped in isnull, so a NULL column counts as 0 instead of making
            ' the whole expression NULL. Without it, a row whose SaleQuantity is NULL would end
            ' with OpeningStock NULL.
            strUpdate = strUpdate & " +isnull(SaleQuantity,0) " & vbCrLf
            strUpdate = strUpdate & " +isnull(DcIssuedQuantity,0)" & vbCrLf
            strUpdate = strUpdate & " +isnull(TransferoutQuantity,0)" & vbCrLf
            strUpdate = strUpdate & " +isnull(StockIssued,0)" & vbCrLf
            strUpdate = strUpdate & " -isnull(PurchaseQuantity,0)" & vbCrLf
            strUpdate = strUpdate & " -isnull(AdjustmentQuantity,0)" & vbCrLf
            strUpdate = strUpdate & " -isnull(TemporaryStock,0)" & vbCrLf
            strUpdate = strUpdate & " -isnull(TransferInQuantity,0)" & vbCrLf
            strUpdate = strUpdate & " -isnull(Receipt,0)" & vbCrLf
            ' Uses the same exact-date filter as the reset above, so both statements touch the
            ' same rows.
            strUpdate = strUpdate & " where MonthofStatistics='" & Format(MonthofStatistics, "MM/dd/yy") & "'" & vbCrLf
            ' Only the text changes. The command keeps its connection, transaction and timeout.
            ActionCommand.CommandText = strUpdate
            ActionCommand.ExecuteNonQuery()
            'UpdationBegins:19/08/2004
            strUpdate = "Update ProductTrans" & vbCrLf
            ' StockinHand is set to the walked-back month-start quantity, not to current batch
            ' stock.
            strUpdate = strUpdate & " set StockinHand=OpeningStock"
            ' This runs after the walk-back, so StockinHand copies the month-start figure; with
            ' the example above it becomes 35. The leading space in the WHERE fragment keeps it
            ' apart from the SET clause.
            strUpdate = strUpdate & " where MonthofStatistics='" & Format(MonthofStatistics, "MM/dd/yy") & "'" & vbCrLf
            ActionCommand.CommandText = strUpdate
            ActionCommand.ExecuteNonQuery()
            ' PurchaseUnit and SaleUnit are divisors in the value statements below. A 0 would
            ' raise a divide-by-zero error and stop the run, and a NULL would turn the value NULL.
            ' These repairs are written to the stored batch rows and stay after the run.
            strUpdate = " Update Batches Set PurchaseUnit=1 where PurchaseUnit is null or PurchaseUnit=0" & vbCrLf
            ActionCommand.CommandText = strUpdate
            ActionCommand.ExecuteNonQuery()
            ' Same repair for SaleUnit, which is the divisor of the sale value.
            strUpdate = " Update Batches Set SaleUnit=1 where SaleUnit is null or SaleUnit=0" & vbCrLf
            ActionCommand.CommandText = strUpdate
            ActionCommand.ExecuteNonQuery()
            ' Clears every stored value first. A batch that matches none of the pricing rules
            ' below then ends with 0 rather than the figure left by an earlier run.
            strUpdate = " Update Batches Set GrsStkValueatCost=0,NetStkValueatCost=0,TaxStkValueatCost=0,CSTStkValue=0,"
            strUpdate = strUpdate + " GrsStkValueatSale=0,NetStkValueatSale=0,TaxStkValueatSale=0,"
            strUpdate = strUpdate + " GrsStkValueatPurchase=0,NetStkValueatPurchase=0,TaxStkValueatPurchase=0"
            ActionCommand.CommandText = strUpdate
            ActionCommand.ExecuteNonQuery()
            ' Cost value takes the first usable price in this order: ItemCost, then PurchasePrice,
            ' then SalePrice less ItemcostPercentage. The three WHERE clauses exclude one another,
            ' so each batch gets at most one formula. Stock 12, ItemCost 50 and PurchaseUnit 10
            ' give 12 * 50 / 10 = 60.
            strUpdate = " if exists (Select Top 1 BatchCode from Batches where isnull(ItemCost,0)>0) " & vbCrLf
            strUpdate = strUpdate & " Update Batches Set GrsStkValueatCost=(Stock*ItemCost)/PurchaseUnit" & vbCrLf
            ' isnull treats a NULL ItemCost as 0, so such batches fall through to the next rule.
            strUpdate = strUpdate & " where isnull(ItemCost,0)> 0" & vbCrLf
            ActionCommand.CommandText = strUpdate
            ActionCommand.ExecuteNonQuery()
            ' The second rule covers batches with no positive ItemCost but a positive
            ' PurchasePrice. Stock 6, PurchasePrice 30 and PurchaseUnit 3 give 6 * 30 / 3 = 60.
            strUpdate = " if exists (Select Top 1 BatchCode from Batches where (ItemCost<=0 or ItemCost is null) and isnull(PurchasePrice,0)>0) " & vbCrLf
            strUpdate = strUpdate & " Update Batches Set GrsStkValueatCost=(Stock*PurchasePrice)/PurchaseUnit" & vbCrLf
            ' ItemCost<=0 or ItemCost is null is exactly the opposite of isnull(ItemCost,0)>0. The
            ' first two rules therefore never select the same batch.
            strUpdate = strUpdate & " where (ItemCost<=0 or ItemCost is null) and isnull(PurchasePrice,0)>0" & vbCrLf
            ActionCommand.CommandText = strUpdate
            ActionCommand.ExecuteNonQuery()
            ' The third rule applies only when ItemCost and PurchasePrice are both missing or not
            ' positive and SalePrice is positive.
            strUpdate = " if exists (Select Top 1 BatchCode from Batches " & vbCrLf
            strUpdate = strUpdate & " where (ItemCost<=0 or ItemCost is null) and (PurchasePrice=0 or PurchasePrice is null)" _
                    & " and isnull(SalePrice,0)>0 ) " & vbCrLf
            ' The sale-price fallback marks SalePrice down by ItemcostPercentage per cent. Unlike
            ' the two formulas above, it does not divide by PurchaseUnit. Stock 4, SalePrice 100
            ' and 20 per cent give 4 * (100 - 20) = 320.
            strUpdate = strUpdate & " Update Batches Set GrsStkValueatCost=(Stock*" & "(SalePrice-((SalePrice*" & ItemcostPercentage & ")/100)))" & vbCrLf
            ' The WHERE repeats the guard's test, so the update changes exactly the batches the
            ' guard looked for. Batches with no positive price of any kind keep the 0 from the
            ' reset.
            strUpdate = strUpdate & " where (ItemCost<=0 or ItemCost is null) and (PurchasePrice=0 or PurchasePrice is null)" _
                    & " and isnull(SalePrice,0)>0" & vbCrLf
            ActionCommand.CommandText = strUpdate
            ' After this statement GrsStkValueatCost is final for every batch. The cost tax and
            ' CST statements below read it.
            ActionCommand.ExecuteNonQuery()
            ' Purchase value has no fallback. Batches without a positive PurchasePrice keep the 0
            ' from the reset.
            strUpdate = " if exists (Select Top 1 BatchCode from Batches where isnull(PurchasePrice,0)>0) " & vbCrLf
            ' Stock 12, PurchasePrice 40 and PurchaseUnit 4 give 12 * 40 / 4 = 120.
            strUpdate = strUpdate & " Update Batches Set GrsStkValueatPurchase=(Stock*PurchasePrice)/PurchaseUnit" & vbCrLf
            strUpdate = strUpdate & " where isnull(PurchasePrice,0)>0" & vbCrLf
            ActionCommand.CommandText = strUpdate
            ActionCommand.ExecuteNonQuery()
            strUpdate = " if exists (Select Top 1 BatchCode from Batches " & vbCrLf
            strUpdate = strUpdate & " where isnull(SalePrice,0)>0 ) " & vbCrLf
            ' Sale value divides by SaleUnit, not PurchaseUnit.
            strUpdate = strUpdate & " Update Batches Set GrsStkValueatSale=(Stock*SalePrice)/SaleUnit" & vbCrLf
            ' Stock 6, SalePrice 25 and SaleUnit 2 give 6 * 25 / 2 = 75. A batch with no positive
            ' SalePrice keeps the 0 from the reset.
            strUpdate = strUpdate & " where isnull(SalePrice,0)>0" & vbCrLf
            ActionCommand.CommandText = strUpdate
            ' From here on all three gross values are final, and the tax statements below read
            ' them.
            ActionCommand.ExecuteNonQuery()
            ' Tax on the cost value, looked up through the batch's PurchaseTaxCode. The CASE takes
            ' the first branch that holds. With both rates set, the central rate also applies to
            ' the local tax: gross 1000, local 5 and central 2 give 50 + 1050 * 0.02 = 71. A
            ' single rate applies to gross only. The MRP rate is used only when neither local nor
            ' central is positive, and it works from Mrp per PurchaseUnit: Stock 10, Mrp 120,
            ' PurchaseUnit 12 and TaxonMRP 4 give 10 * 10 * 0.04 = 4. A batch whose
            ' PurchaseTaxCode has no Tax row gets NULL from the subquery rather than the 0 set by
            ' the reset.
            strUpdate = " Update Batches set TaxStkValueatCost=" & vbCrLf
            strUpdate = strUpdate & " (select	(case when Tax.LocalSalesTax>0 and Tax.CentralSalesTax>0  then " & vbCrLf
            strUpdate = strUpdate & " ((Batch.GrsStkValueatCost * (Tax.LocalSalesTax/100)) + (Batch.GrsStkValueatCost +(Batch.GrsStkValueatCost * (Tax.LocalSalesTax/100))) * (Tax.CentralSalesTax/100))" & vbCrLf
            '---Modified on 21/04/2005
            strUpdate = strUpdate & " when Tax.LocalSalesTax>0 then (Batch.GrsStkValueatCost * (Tax.LocalSalesTax/100))" & vbCrLf
            strUpdate = strUpdate & " when Tax.CentralSalesTax>0 then  (Batch.GrsStkValueatCost * (Tax.CentralSalesTax/100))" & vbCrLf
            strUpdate = strUpdate & " when Tax.TaxonMRP>0 then  (Batch.Stock * (Batch.Mrp/Batch.PurchaseUnit) * (Tax.TaxonMRP/100))" & vbCrLf
            strUpdate = strUpdate & " else 0 end) as TaxStockValue" & vbCrLf
            ' The subquery reads Batches again under the alias Batch and ties it to the row being
            ' updated through BatchCode. BatchCode must name one batch and TaxCode one Tax row.
            ' Two matches would make the subquery return more than one value and the statement
            ' would fail.
            strUpdate = strUpdate & " from Batches as Batch" & vbCrLf
            strUpdate = strUpdate & " inner join Tax" & vbCrLf
            strUpdate = strUpdate & " on Tax.TaxCode=Batch.PurchaseTaxCode" & vbCrLf
            strUpdate = strUpdate & " where Batch.BatchCode=Batches.BatchCode)" & vbCrLf
            ActionCommand.CommandText = strUpdate
            ' TaxStkValueatCost is now set for every batch, either by the CASE or to NULL when the
            ' join finds no Tax row.
            ActionCommand.ExecuteNonQuery()
            ' Same tax rules applied to the purchase value. The MRP branch is the same expression
            ' as for cost because it does not use the gross value.
            strUpdate = " Update Batches set TaxStkValueatPurchase=" & vbCrLf
            strUpdate = strUpdate & " (select	(case when Tax.LocalSalesTax>0 and Tax.CentralSalesTax>0  then " & vbCrLf
            ' A gross purchase value of 500 with local 5 and central 2 gives 25 + 525 * 0.02 =
            ' 35.5. With local 4 alone it takes the next branch: 500 * 0.04 = 20.
            strUpdate = strUpdate & " ((Batch.GrsStkValueatPurchase * (Tax.LocalSalesTax/100)) + (Batch.GrsStkValueatPurchase +(Batch.GrsStkValueatPurchase * (Tax.LocalSalesTax/100))) * (Tax.CentralSalesTax/100))" & vbCrLf
            '---Modified on 21/04/2005
            strUpdate = strUpdate & " when Tax.LocalSalesTax>0 then (Batch.GrsStkValueatPurchase * (Tax.LocalSalesTax/100))" & vbCrLf
            strUpdate = strUpdate & " when Tax.CentralSalesTax>0 then  (Batch.GrsStkValueatPurchase * (Tax.CentralSalesTax/100))" & vbCrLf
            strUpdate = strUpdate & " when Tax.TaxonMRP>0 then  (Batch.Stock * (Batch.Mrp/Batch.PurchaseUnit) * (Tax.TaxonMRP/100))" & vbCrLf
            strUpdate = strUpdate & " else 0 end) as TaxStockValue" & vbCrLf
            strUpdate = strUpdate & " from Batches as Batch" & vbCrLf
            strUpdate = strUpdate & " inner join Tax" & vbCrLf
            strUpdate = strUpdate & " on Tax.TaxCode=Batch.PurchaseTaxCode" & vbCrLf
            strUpdate = strUpdate & " where Batch.BatchCode=Batches.BatchCode)" & vbCrLf
            ActionCommand.CommandText = strUpdate
            ' TaxStkValueatPurchase is now set for every batch. The net purchase value below reads
            ' it.
            ActionCommand.ExecuteNonQuery()
            ' Same tax rules applied to the sale value, still taken from PurchaseTaxCode.
            strUpdate = " Update Batches set TaxStkValueatSale=" & vbCrLf
            strUpdate = strUpdate & " (select	(case when Tax.LocalSalesTax>0 and Tax.CentralSalesTax>0  then " & vbCrLf
            ' A gross sale value of 200 with central 5 and no local rate takes the central-only
            ' branch: 200 * 0.05 = 10.
            strUpdate = strUpdate & " ((Batch.GrsStkValueatSale * (Tax.LocalSalesTax/100)) + (Batch.GrsStkValueatSale +(Batch.GrsStkValueatSale * (Tax.LocalSalesTax/100))) * (Tax.CentralSalesTax/100))" & vbCrLf
            '---Modified on 21/04/2005
            strUpdate = strUpdate & " when Tax.LocalSalesTax>0 then (Batch.GrsStkValueatSale * (Tax.LocalSalesTax/100))" & vbCrLf
            strUpdate = strUpdate & " when Tax.CentralSalesTax>0 then  (Batch.GrsStkValueatSale * (Tax.CentralSalesTax/100))" & vbCrLf
            ' The MRP branch divides by PurchaseUnit here too, not SaleUnit. It yields the same
            ' figure as in the cost and purchase statements.
            strUpdate = strUpdate & " when Tax.TaxonMRP>0 then  (Batch.Stock * (Batch.Mrp/Batch.PurchaseUnit) * (Tax.TaxonMRP/100))" & vbCrLf
            strUpdate = strUpdate & " else 0 end) as TaxStockValue" & vbCrLf
            strUpdate = strUpdate & " from Batches as Batch" & vbCrLf
            strUpdate = strUpdate & " inner join Tax" & vbCrLf
            strUpdate = strUpdate & " on Tax.TaxCode=Batch.PurchaseTaxCode" & vbCrLf
            strUpdate = strUpdate & " where Batch.BatchCode=Batches.BatchCode)" & vbCrLf
            ActionCommand.CommandText = strUpdate
            ActionCommand.ExecuteNonQuery()
            ' Applies the central rate to the cost value alone, without the local part. Gross 1000
            ' and central 2 give 20, where the combined branch above charges 21 on the same batch.
            strUpdate = " Update Batches set CSTStkValue=" & vbCrLf
            ' Only the central rate counts here, whatever the local rate is. A batch with local 5
            ' and no central rate gets 0.
            strUpdate = strUpdate & " (select (case when Tax.CentralSalesTax>0 then  (Batch.GrsStkValueatCost * (Tax.CentralSalesTax/100))" & vbCrLf
            strUpdate = strUpdate & " else 0 end) as TaxStockValue" & vbCrLf
            strUpdate = strUpdate & " from Batches as Batch" & vbCrLf
            strUpdate = strUpdate & " inner join Tax" & vbCrLf
            strUpdate = strUpdate & " on Tax.TaxCode=Batch.PurchaseTaxCode" & vbCrLf
            ' As with the tax columns, a batch whose PurchaseTaxCode has no Tax row gets NULL
            ' here.
            strUpdate = strUpdate & " where Batch.BatchCode=Batches.BatchCode)" & vbCrLf
            ActionCommand.CommandText = strUpdate
            ActionCommand.ExecuteNonQuery()

            ' Net values read both the gross and the tax columns, so this must follow the tax
            ' statements. A NULL tax value from a batch with no Tax row makes its net value NULL
            ' as well.
            strUpdate = " Update Batches set NetStkValueatCost=GrsStkValueatCost+TaxStkValueatCost,"
            strUpdate = strUpdate & " NetStkValueatPurchase=GrsStkValueatPurchase+TaxStkValueatPurchase,"
            strUpdate = strUpdate & " NetStkValueatSale=GrsStkValueatSale+TaxStkValueatSale"
            ActionCommand.CommandText = strUpdate
            ' All batch value columns are final after this statement. The ProductTrans sums below
            ' read them.
            ActionCommand.ExecuteNonQuery()

            ' Per-product sums of the batch values. SUM skips NULL batch values, and isnull gives
            ' 0 to products without batches. These values come from current batch stock; only the
            ' OpeningStock quantity above is walked back by the month's movements.
            strUpdate = "Update ProductTrans" & vbCrLf
            ' Two batches of one product valued 60 and 320 give an OpeningStockValue of 380. A
            ' product with no batches gets 0 through isnull.
            strUpdate = strUpdate & " set OpeningStockValue=(select isnull(sum(GrsStkValueatCost),0) from Batches where ProductCode=ProductTrans.ProductCode)" & vbCrLf
            strUpdate = strUpdate & " where MonthofStatistics='" & Format(MonthofStatistics, "MM/dd/yy") & "'" & vbCrLf
            ActionCommand.CommandText = strUpdate
            ActionCommand.ExecuteNonQuery()
            strUpdate = "Update ProductTrans" & vbCrLf
            ' Same sum for the cost tax. SUM skips batches whose tax is NULL, so they add nothing.
            strUpdate = strUpdate & " set OpeningStockVat=(select isnull(sum(TaxStkValueatCost),0) from Batches where ProductCode=ProductTrans.ProductCode)" & vbCrLf
            strUpdate = strUpdate & " where MonthofStatistics='" & Format(MonthofStatistics, "MM/dd/yy") & "'" & vbCrLf
            ActionCommand.CommandText = strUpdate
            ActionCommand.ExecuteNonQuery()
            ' StockValueAtCostPrice and StockVATAtCostPrice copy the opening figures just written,
            ' so these two must follow the statements above them.
            strUpdate = "Update ProductTrans" & vbCrLf
            ' Copied from the column the statement above just set, so the closing cost value
            ' starts equal to the opening one: 380 in the example.
            strUpdate = strUpdate & " set StockValueAtCostPrice=OpeningStockValue"
            strUpdate = strUpdate & " where MonthofStatistics='" & Format(MonthofStatistics, "MM/dd/yy") & "'" & vbCrLf
            ActionCommand.CommandText = strUpdate
            ActionCommand.ExecuteNonQuery()
            strUpdate = "Update ProductTrans" & vbCrLf
            ' StockVATAtCostPrice likewise starts equal to the opening tax just summed.
            strUpdate = strUpdate & " set StockVATAtCostPrice=OpeningStockVat"
            strUpdate = strUpdate & " where MonthofStatistics='" & Format(MonthofStatistics, "MM/dd/yy") & "'" & vbCrLf
            ActionCommand.CommandText = strUpdate
            ActionCommand.ExecuteNonQuery()
            strUpdate = "Update ProductTrans" & vbCrLf
            ' Sale-price totals are summed straight from the batches. No opening column is written
            ' for them here.
            strUpdate = strUpdate & " set StockValueAtSalePrice=(select isnull(sum(GrsStkValueatSale),0) from Batches where ProductCode=ProductTrans.ProductCode)" & vbCrLf
            strUpdate = strUpdate & " where MonthofStatistics='" & Format(MonthofStatistics, "MM/dd/yy") & "'" & vbCrLf
            ActionCommand.CommandText = strUpdate
            ActionCommand.ExecuteNonQuery()
            strUpdate = "Update ProductTrans" & vbCrLf
            ' Sale tax totals come from TaxStkValueatSale, which was computed with the purchase
            ' tax code.
            strUpdate = strUpdate & " set StockVATAtSalePrice=(select isnull(sum(TaxStkValueatSale),0) from Batches where ProductCode=ProductTrans.ProductCode)" & vbCrLf
            strUpdate = strUpdate & " where MonthofStatistics='" & Format(MonthofStatistics, "MM/dd/yy") & "'" & vbCrLf
            ActionCommand.CommandText = strUpdate
            ActionCommand.ExecuteNonQuery()
            strUpdate = "Update ProductTrans" & vbCrLf
            ' Purchase-price totals likewise come straight from the batch columns.
            strUpdate = strUpdate & " set StockValueAtPurchasePrice=(select isnull(sum(GrsStkValueatPurchase),0) from Batches where ProductCode=ProductTrans.ProductCode)" & vbCrLf
            strUpdate = strUpdate & " where MonthofStatistics='" & Format(MonthofStatistics, "MM/dd/yy") & "'" & vbCrLf
            ActionCommand.CommandText = strUpdate
            ActionCommand.ExecuteNonQuery()
            strUpdate = "Update ProductTrans" & vbCrLf
            ' Last statement. Every ProductTrans value column it and the statements above write
            ' now reflects the rebuilt batch values.
            strUpdate = strUpdate & " set StockVATAtPurchasePrice=(select isnull(sum(TaxStkValueatPurchase),0) from Batches where ProductCode=ProductTrans.ProductCode)" & vbCrLf
            strUpdate = strUpdate & " where MonthofStatistics='" & Format(MonthofStatistics, "MM/dd/yy") & "'" & vbCrLf
            ActionCommand.CommandText = strUpdate
            ActionCommand.ExecuteNonQuery()
            ' The command is disposed only when every statement has succeeded.
            ActionCommand.Dispose()
        Catch ex As System.Exception
            ' Statements that ran before a failure stay written unless the caller rolls TempTrans
            ' back. Without TempTrans each one has already committed.
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Sets the month-start quantities and values of the MonthofStatistics rows straight from the
    ''' current Batches totals, with no walking back by the month's movements. It also carries the
    ''' pending and Last* columns over from the previous month's rows. The batch value columns are
    ''' read as they stand and are not recomputed here. Products with no Batches rows are not
    ''' matched by the join, so their row keeps whatever it held, whereas UpdateOpeningStock sets
    ''' such products to 0.
    ''' </summary>
    Public Shared Function MonthEndOpeningStock(ByVal MonthofStatistics As Date, ByVal ItemcostPercentage As Double, ByVal TempCon As System.Data.IDbConnection, Optional ByVal TempTrans As System.Data.IDbTransaction = Nothing)
        'Used for month start updation process only.
        Dim ActionCommand As System.Data.SqlClient.SqlCommand
        ' One builder is filled, sent and emptied for each of the two statements.
        Dim SqlTrxUpdate As System.Text.StringBuilder
        Try
            ' One command carries both statements, and when TempTrans is given both run inside it.
            ActionCommand = New System.Data.SqlClient.SqlCommand
            With ActionCommand
                .Connection = TempCon
                If Not TempTrans Is Nothing Then
                    .Transaction = TempTrans
                End If
                .CommandType = CommandType.Text
                .CommandTimeout = 0
            End With
            SqlTrxUpdate = New System.Text.StringBuilder
            ' One statement covers all products. The derived table sums each product's batches
            ' once and the join writes every column from that single row, so OpeningStock and
            ' StockinHand get the same figure.
            SqlTrxUpdate.Append("update ProductTrans " & vbCrLf)
            SqlTrxUpdate.Append("set OpeningStock=Stock," & vbCrLf)
            ' The gross and tax columns are read from Batches as last stored, for example by
            ' UpdateOpeningStock. If those batch values are stale, these totals are stale too.
            SqlTrxUpdate.Append("OpeningStockValue=GrsStkValueatcost," & vbCrLf)
            SqlTrxUpdate.Append("OpeningStockVat=TaxStkValueatcost," & vbCrLf)
            SqlTrxUpdate.Append("StockValueAtCostPrice=GrsStkValueatcost," & vbCrLf)
            SqlTrxUpdate.Append("StockVATAtCostPrice=TaxStkValueatcost," & vbCrLf)
            SqlTrxUpdate.Append("StockValueAtSalePrice=GrsStkValueatSale," & vbCrLf)
            SqlTrxUpdate.Append("StockVATAtSalePrice=TaxStkValueatSale," & vbCrLf)
            SqlTrxUpdate.Append("StockValueAtPurchasePrice=GrsStkValueatPurchase," & vbCrLf)
            SqlTrxUpdate.Append("StockVATAtPurchasePrice=TaxStkValueatPurchase," & vbCrLf)
            ' Free and discount stock are carried the same way: their batch sums become both the
            ' opening figure and the in-hand figure.
            SqlTrxUpdate.Append("OpeningFreeStock= FreeStock," & vbCrLf)
            SqlTrxUpdate.Append("OpeningDiscountstock=DisStock," & vbCrLf)
            SqlTrxUpdate.Append("StockinHand=Stock," & vbCrLf)
            SqlTrxUpdate.Append("FreeStockInHand =FreeStock," & vbCrLf)
            SqlTrxUpdate.Append("DiscountStock = DisStock," & vbCrLf)
            ' DCTempStock is the alias the derived table gives to the summed DCTemporaryStock
            ' column. It is written back to DCTemporaryStock on the ProductTrans row.
            SqlTrxUpdate.Append("DCTemporaryStock = DCTempStock," & vbCrLf)
            SqlTrxUpdate.Append("OpeningStockValueAtPurchase=GrsStkValueatPurchase," & vbCrLf)
            SqlTrxUpdate.Append("OpeningStockVATAtPurchase=TaxStkValueatPurchase" + vbCrLf)
            ' The derived table is named Batches, the same as the base table. Inside the outer
            ' statement, Batches therefore refers to these per-product sums.
            SqlTrxUpdate.Append("from (select Batches.ProductCode," + vbCrLf)
            ' A product with batches Stock 5 and 7 gets 12 for both OpeningStock and StockinHand.
            ' isnull turns all-NULL sums into 0.
            SqlTrxUpdate.Append("isnull(sum(Batches.Stock),0) as Stock," + vbCrLf)
            SqlTrxUpdate.Append("isnull(sum(GrsStkValueatCost),0) as GrsStkValueatCost," + vbCrLf)
            SqlTrxUpdate.Append("isnull(sum(TaxStkValueatCost),0) as TaxStkValueatCost," + vbCrLf)
            SqlTrxUpdate.Append("isnull(sum(GrsStkValueatSale),0) as GrsStkValueatSale," + vbCrLf)
            SqlTrxUpdate.Append("isnull(sum(TaxStkValueatSale),0) as TaxStkValueatSale," + vbCrLf)
            SqlTrxUpdate.Append("isnull(sum(GrsStkValueatPurchase),0) as GrsStkValueatPurchase," + vbCrLf)
            SqlTrxUpdate.Append("isnull(sum(TaxStkValueatPurchase),0) as TaxStkValueatPurchase, " & vbCrLf)
            SqlTrxUpdate.Append("isnull(sum(FreeStock),0) as FreeStock," + vbCrLf)
            SqlTrxUpdate.Append("isnull(sum(DisStock),0) as DisStock, " & vbCrLf)
            SqlTrxUpdate.Append("isnull(sum(DCTemporaryStock),0) as DCTempStock " & vbCrLf)
            SqlTrxUpdate.Append("FROM Batches" & vbCrLf)
            ' Grouping by ProductCode gives one row per product, so each ProductTrans row is
            ' matched at most once.
            SqlTrxUpdate.Append("group by Batches.ProductCode)Batches " & vbCrLf)
            SqlTrxUpdate.Append("where Batches.ProductCode = ProductTrans.ProductCode" & vbCrLf)
            ' Only rows dated exactly MonthofStatistics are written.
            SqlTrxUpdate.Append("and Producttrans.MonthofStatistics='" & Format(MonthofStatistics, "MM/dd/yy") & "'")
            ActionCommand.CommandText = SqlTrxUpdate.ToString
            ' The first statement runs on its own here. Its values are in place before the
            ' carry-over below runs.
            ActionCommand.ExecuteNonQuery()

            ' The builder must be emptied here, or the second statement would be appended to the
            ' first and the whole text sent again.
            SqlTrxUpdate.Remove(0, SqlTrxUpdate.Length)
            ' Copies columns forward from the row dated one month earlier. For a date on the first
            ' of a month, dateadd gives the first of the previous month. A product with no row for
            ' the previous month is not matched and keeps its current values. Counts and
            ' quantities are wrapped in isnull and become 0 when NULL. The Last* dates and numbers
            ' are copied as they are, NULLs included.
            SqlTrxUpdate.Append("update ProductTrans" + vbCrLf)
            ' The issued totals carry over: a previous-month SalesDcIssuedQuantity of 20 becomes
            ' this month's starting figure of 20, with NULL becoming 0.
            SqlTrxUpdate.Append("set ProductTrans.SalesDcIssuedQuantity=isnull(A.SalesDcIssuedQuantity,0)," + vbCrLf)
            SqlTrxUpdate.Append("ProductTrans.SalesDcIssuedValue=isnull(A.SalesDcIssuedValue,0)," + vbCrLf)
            SqlTrxUpdate.Append("ProductTrans.SalesDcIssuedVat=isnull(A.SalesDcIssuedVat,0)," + vbCrLf)
            ' UpdateSpecificProductTrans adds onto DcIssuedQuantity, TemporaryStock, StockIssued
            ' and the SalesDcIssued columns with isnull(col,0)+. After this copy, the new month's
            ' additions build on last month's totals rather than on 0.
            SqlTrxUpdate.Append("ProductTrans.DcIssuedQuantity=isnull(A.DcIssuedQuantity,0)," + vbCrLf)
            SqlTrxUpdate.Append("ProductTrans.DcIssuedValue=isnull(A.DcIssuedValue,0)," + vbCrLf)
            SqlTrxUpdate.Append("ProductTrans.DcIssuedVat=isnull(A.DcIssuedVat,0)," + vbCrLf)
            SqlTrxUpdate.Append("ProductTrans.TemporaryStock=isnull(A.TemporaryStock,0)," + vbCrLf)
            SqlTrxUpdate.Append("ProductTrans.StockIssued=isnull(A.StockIssued,0)," + vbCrLf)
            ' The pending purchase order count and quantity carry over from the previous month's
            ' row, with NULL becoming 0.
            SqlTrxUpdate.Append("ProductTrans.PendingPoCount=isnull(A.PendingPoCount,0)," + vbCrLf)
            SqlTrxUpdate.Append("ProductTrans.PendingPOQuantity = isnull(A.PendingPoQuantity, 0)," + vbCrLf)
            ' The Last* columns overwrite the current month's values even where the previous month
            ' holds NULL.
            SqlTrxUpdate.Append("ProductTrans.LastBillDate=A.LastBillDate," + vbCrLf)
            SqlTrxUpdate.Append("ProductTrans.LastBillNumber=A.LastBillNumber," + vbCrLf)
            SqlTrxUpdate.Append("ProductTrans.LastSalesReturnDate=A.LastSalesReturnDate," + vbCrLf)
            SqlTrxUpdate.Append("ProductTrans.LastSalesReturnNumber=A.LastSalesReturnNumber," + vbCrLf)
            SqlTrxUpdate.Append("ProductTrans.LastGRNDate=A.LastGRNDate," + vbCrLf)
            SqlTrxUpdate.Append("ProductTrans.LastGRNNumber=A.LastGRNNumber," + vbCrLf)
            SqlTrxUpdate.Append("ProductTrans.LastPurchaseReturnDate=A.LastPurchaseReturnDate," + vbCrLf)
            SqlTrxUpdate.Append("ProductTrans.LastPurchaseReturnNumber=A.LastPurchaseReturnNumber," + vbCrLf)
            SqlTrxUpdate.Append("ProductTrans.LastAdjustmentDate=A.LastAdjustmentDate," + vbCrLf)
            SqlTrxUpdate.Append("ProductTrans.LastAdjustmentNumber=A.LastAdjustmentNumber," + vbCrLf)
            SqlTrxUpdate.Append("ProductTrans.LastTransferInDate=A.LastTransferInDate," + vbCrLf)
            SqlTrxUpdate.Append("ProductTrans.LastTransferInNumber=A.LastTransferInNumber," + vbCrLf)
            SqlTrxUpdate.Append("ProductTrans.LastTransferOutDate=A.LastTransferOutDate," + vbCrLf)
            SqlTrxUpdate.Append("ProductTrans.LastTransferOutNumber=A.LastTransferOutNumber," + vbCrLf)
            SqlTrxUpdate.Append("ProductTrans.LastDCIssuedDate=A.LastDCIssuedDate," + vbCrLf)
            SqlTrxUpdate.Append("ProductTrans.LastDCIssuedNumber=A.LastDCIssuedNumber," + vbCrLf)
            SqlTrxUpdate.Append("ProductTrans.LastDCReceivedDate=A.LastDCReceivedDate," + vbCrLf)
            SqlTrxUpdate.Append("ProductTrans.LastDCReceivedNumber=A.LastDCReceivedNumber," + vbCrLf)
            SqlTrxUpdate.Append("ProductTrans.LastPODate=A.LastPODate," + vbCrLf)
            SqlTrxUpdate.Append("ProductTrans.LastPONumber=A.LastPONumber," + vbCrLf)
            SqlTrxUpdate.Append("ProductTrans.LastSalesDCReceivedDate=A.LastSalesDCReceivedDate," + vbCrLf)
            SqlTrxUpdate.Append("ProductTrans.LastSalesDCReceivedNumber=A.LastSalesDCReceivedNumber," + vbCrLf)
            SqlTrxUpdate.Append("ProductTrans.LastSalesDCIssuedDate=A.LastSalesDCIssuedDate," + vbCrLf)
            SqlTrxUpdate.Append("ProductTrans.LastSalesDCIssuedNumber=A.LastSalesDCIssuedNumber," + vbCrLf)
            ' No space or line break follows, but the closing parenthesis still separates this
            ' item from the FROM that the next Append adds.
            SqlTrxUpdate.Append("ProductTrans.PendingTransitQty=isnull(A.PendingTransitQty,0)")

            ' A holds the previous month's rows. dateadd keeps the day where it can; when the
            ' previous month is shorter, SQL Server moves the date to that month's last day, so a
            ' 31st maps to a 30th or earlier.
            SqlTrxUpdate.Append("from (select * from ProductTrans where MonthofStatistics=dateadd(m,-1,'" & Format(MonthofStatistics, "MM/dd/yy") & "')) as A " & vbCrLf)
            ' Each current row joins the previous-month row of its own product. Each product needs
            ' at most one such row in A for a single value to be copied.
            SqlTrxUpdate.Append("where A.ProductCode = ProductTrans.ProductCode" & vbCrLf)
            SqlTrxUpdate.Append("and ProductTrans.MonthofStatistics='" & Format(MonthofStatistics, "MM/dd/yy") & "'")
            ActionCommand.CommandText = SqlTrxUpdate.ToString
            ' Runs the carry-over after the stock totals, on the same command and transaction.
            ActionCommand.ExecuteNonQuery()
        Catch ex As System.Exception
            ' Without TempTrans, the first statement stays committed if the second one fails.
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Refreshes one product's stock value columns for MonthofStatistics. The source depends on
    ''' whether any MonthEndBatches row is dated on or after MonthofStatistics. Without one, it
    ''' reads the live Batches table and also syncs Products.TotalStock. With one, it reads the
    ''' snapshot for exactly that month and copies the resulting closing values into the next
    ''' month's opening values.
    ''' </summary>
    Public Shared Function UpdateStockValue(ByVal MonthofStatistics As Date, ByVal Productcode As Long, ByVal TempCon As System.Data.IDbConnection, Optional ByVal TempTrans As System.Data.IDbTransaction = Nothing)
        'Updating product wise stock value
        Dim ActionCommand As System.Data.SqlClient.SqlCommand
        ' The whole IF/ELSE batch is built as one string and sent in a single call.
        Dim strUpdate As String
        Try
            ' The command joins TempTrans when one is given, so both branches run in the caller's
            ' transaction.
            ActionCommand = New System.Data.SqlClient.SqlCommand
            With ActionCommand
                .Connection = TempCon
                If Not TempTrans Is Nothing Then
                    .Transaction = TempTrans
                End If
                .CommandType = CommandType.Text
                .CommandTimeout = 0
            End With
            ' The EXISTS looks for any snapshot row dated on or after MonthofStatistics. With
            ' snapshots only for earlier months, the live branch runs; a snapshot for this month
            ' or any later one selects the snapshot branch.
            strUpdate = " if not exists(select Top 1 * from MonthEndBatches where MonthofStatistics>='" & Format(MonthofStatistics, "MM/dd/yy") & "')" & vbCrLf
            strUpdate += " begin " & vbCrLf
            ' Live branch: the six stock value columns come from the current batch sums of this
            ' one product.
            strUpdate += " update ProductTrans set" & vbCrLf
            strUpdate += "  StockValueAtCostPrice=GrsStkValueatcost," & vbCrLf
            strUpdate += "  StockVATAtCostPrice=TaxStkValueatcost," & vbCrLf
            strUpdate += " StockValueAtSalePrice=GrsStkValueatSale," & vbCrLf
            strUpdate += "  StockVATAtSalePrice=TaxStkValueatSale," & vbCrLf
            strUpdate += " StockValueAtPurchasePrice=GrsStkValueatPurchase," & vbCrLf '--modified on 08-09-2008
            strUpdate += " StockVATAtPurchasePrice = TaxStkValueatPurchase," & vbCrLf  '--modified on 08-09-2008
            ' ZeroTouchCount goes up when the product's batches sum to 0 while
            ' Products.TotalStock, with NULL taken as 0, still shows stock. TotalStock is only
            ' brought in line by the statement after this one, so the test compares against the
            ' old figure. A product dropping from 8 to 0 is counted once; later calls see
            ' TotalStock 0 and leave the count alone.
            strUpdate += " ZeroTouchCount=(case when Batches.Stock=0 and Isnull(Products.TotalStock,0)<>0 then Isnull(ZeroTouchCount,0)+1 else Isnull(ZeroTouchCount,0) end)" & vbCrLf
            strUpdate += " from (select ProductCode," & vbCrLf
            ' Sums over every batch of the product: Stock 5 and 7 give 12, which is also the
            ' figure that ZeroTouchCount tests.
            strUpdate += " isnull(sum(Stock),0) as Stock," & vbCrLf
            strUpdate += " isnull(sum(GrsStkValueatCost),0) as GrsStkValueatCost," & vbCrLf
            strUpdate += " isnull(sum(TaxStkValueatCost),0) as TaxStkValueatCost," & vbCrLf
            strUpdate += " isnull(sum(GrsStkValueatSale),0) as GrsStkValueatSale," & vbCrLf
            strUpdate += " isnull(sum(TaxStkValueatSale),0) as TaxStkValueatSale," & vbCrLf
            strUpdate += " isnull(sum(GrsStkValueatPurchase),0) as GrsStkValueatPurchase," & vbCrLf
            strUpdate += " isnull(sum(TaxStkValueatPurchase),0) as TaxStkValueatPurchase" & vbCrLf
            ' A product with no Batches rows yields no derived row, so neither this update nor the
            ' TotalStock sync below changes anything.
            strUpdate += " FROM Batches where ProductCode=" & Productcode & vbCrLf
            ' One derived row for the product, so the product's ProductTrans row for the month is
            ' matched once.
            strUpdate += " group by ProductCode)Batches " & vbCrLf
            ' The inner join requires a Products row for the product. Without one the derived row
            ' drops out and nothing is written.
            strUpdate += " inner join Products On Batches.ProductCode=Products.ProductCode " & vbCrLf
            strUpdate += " where Batches.ProductCode = ProductTrans.ProductCode" & vbCrLf
            strUpdate += " and Producttrans.MonthofStatistics='" & Format(MonthofStatistics, "MM/dd/yy") & "'" & vbCrLf
            ' Productcode is a Long and is concatenated as a number, so no quotes are needed.
            strUpdate += " and Producttrans.ProductCode= " & Productcode & vbCrLf
            ' Only rows whose TotalStock differs from the batch sum are written.
            strUpdate += " update Products set Totalstock = x.Stock" & vbCrLf
            strUpdate += " from (select ProductCode,isnull(sum(Stock),0) as stock " & vbCrLf
            strUpdate += " 		from Batches" & vbCrLf
            strUpdate += " 		where ProductCode=" & Productcode & vbCrLf
            strUpdate += " 		group by ProductCode)X  " & vbCrLf
            strUpdate += " where x.Productcode=dbo.Products.Productcode  " & vbCrLf
            ' With TotalStock NULL this comparison is unknown rather than true, so a NULL stays
            ' NULL. The ZeroTouchCount test above reads that NULL as 0.
            strUpdate += " and Totalstock <> x.Stock" & vbCrLf
            strUpdate += " End" & vbCrLf
            strUpdate += " Else" & vbCrLf
            strUpdate += " begin" & vbCrLf
            'updatation in producttrans for batchcode != 0
            strUpdate += " update ProductTrans set" & vbCrLf
            ' The snapshot branch writes the same six value columns, read from MonthEndBatches
            ' instead of Batches.
            strUpdate += " StockValueAtCostPrice=GrsStkValueatcost," & vbCrLf
            strUpdate += " StockVATAtCostPrice=TaxStkValueatcost," & vbCrLf
            strUpdate += " StockValueAtSalePrice=GrsStkValueatSale," & vbCrLf
            strUpdate += " StockVATAtSalePrice=TaxStkValueatSale," & vbCrLf
            strUpdate += " StockValueAtPurchasePrice=GrsStkValueatPurchase," & vbCrLf '--modified on 08-09-2008
            strUpdate += " StockVATAtPurchasePrice = TaxStkValueatPurchase," & vbCrLf  '--modified on 08-09-2008
            ' This branch has no TotalStock test, so every call for a month whose snapshot sums to
            ' 0 adds one to ZeroTouchCount again.
            strUpdate += " ZeroTouchCount=(case when Batches.Stock=0  then Isnull(ZeroTouchCount,0)+1 else Isnull(ZeroTouchCount,0) end)" & vbCrLf
            strUpdate += " from (select ProductCode," & vbCrLf
            ' Stock is summed so ZeroTouchCount can test the snapshot total for this month.
            strUpdate += " isnull(sum(Stock),0) as Stock," & vbCrLf
            strUpdate += " isnull(sum(GrsStkValueatCost),0) as GrsStkValueatCost," & vbCrLf
            strUpdate += " isnull(sum(TaxStkValueatCost),0) as TaxStkValueatCost," & vbCrLf
            strUpdate += " isnull(sum(GrsStkValueatSale),0) as GrsStkValueatSale," & vbCrLf
            strUpdate += " isnull(sum(TaxStkValueatSale),0) as TaxStkValueatSale," & vbCrLf
            strUpdate += " isnull(sum(GrsStkValueatPurchase),0) as GrsStkValueatPurchase," & vbCrLf
            strUpdate += " isnull(sum(TaxStkValueatPurchase),0) as TaxStkValueatPurchase" & vbCrLf
            ' The snapshot is read for exactly MonthofStatistics. When only later months have
            ' snapshots, this finds nothing and the product's stock values stay as they were,
            ' though the copy into the next month below still runs.
            strUpdate += " FROM MonthEndBatches" & vbCrLf
            strUpdate += " where MonthofStatistics='" & Format(MonthofStatistics, "MM/dd/yy") & "'" & vbCrLf
            ' The derived table groups every product of the month. Only the outer ProductCode
            ' filter narrows it to the one product.
            strUpdate += " group by ProductCode)Batches " & vbCrLf
            strUpdate += " where Batches.ProductCode = ProductTrans.ProductCode" & vbCrLf
            strUpdate += " and Producttrans.MonthofStatistics='" & Format(MonthofStatistics, "MM/dd/yy") & "'" & vbCrLf
            ' Only this product's row for exactly MonthofStatistics is written.
            strUpdate += " and Producttrans.ProductCode=" & Productcode & vbCrLf
            ' Writes this month's closing values into the opening columns of the following month's
            ' row. AddMonths keeps the day of month, so a first-of-month date feeds the row for
            ' the first of the next month. Nothing happens when that row does not exist. This runs
            ' only on the snapshot path.
            strUpdate += " Update ProductTrans" & vbCrLf
            strUpdate += " set openingStockValue=x.StockValueatCostPrice," & vbCrLf
            strUpdate += " openingStockVat=x.StockVatatCostPrice," & vbCrLf
            strUpdate += " openingStockValueatPurchase=x.StockValueatPurchasePrice," & vbCrLf '---added on 08-09-2008
            strUpdate += " OpeningStockVATAtPurchase = x.StockVatatPurchasePrice" & vbCrLf  '---added on 08-09-2008
            ' x reads the current month's row after the update above in the same batch has written
            ' it, so the next month opens with the values just computed. A closing cost value of
            ' 380 becomes the next month's openingStockValue of 380.
            strUpdate += " from (select MonthOfstatistics,ProductCode," & vbCrLf
            strUpdate += " StockValueatCostPrice,StockVatatCostPrice," & vbCrLf
            strUpdate += " StockValueAtPurchasePrice, StockVATAtPurchasePrice" & vbCrLf '---added on 08-09-2008
            strUpdate += " from ProductTrans" & vbCrLf
            strUpdate += " where MonthOfStatistics='" & Format(MonthofStatistics, "MM/dd/yy") & "'" & vbCrLf
            strUpdate += " and ProductCode=" & Productcode & vbCrLf
            strUpdate += " )x" & vbCrLf
            ' AddMonths moves a day past the end of a shorter month to that month's last day. A
            ' 31st maps to a 30th or earlier, and only a row dated on that day is updated.
            strUpdate += " where Producttrans.Monthofstatistics='" & Format(MonthofStatistics.AddMonths(1), "MM/dd/yy") & "'" & vbCrLf
            strUpdate += " and x.ProductCode=Producttrans.ProductCode" & vbCrLf
            ' Closes the snapshot branch. Each call runs only one of the two blocks.
            strUpdate += " End"
            ActionCommand.CommandText = strUpdate
            ' The server evaluates the EXISTS once and runs only the chosen branch.
            ActionCommand.ExecuteNonQuery()
        Catch ex As System.Exception
            ' A statement that completed before an error stays applied unless TempTrans is rolled
            ' back.
            Throw ex
        Finally
            ' The command is disposed on every exit path.
            ActionCommand.Dispose()
        End Try
    End Function
    ''' <summary>
    ''' Adds the month's unprocessed movements to the running totals of the ProductTrans rows for
    ''' MonthOfStatistics. The movements come from ProductSaleInformation, PurchaseTrans,
    ''' PendingSupplierDCDetail and ProcessedSupplierDCDetail. It then refreshes the Last* date and
    ''' number columns, the stock values and DivisionTrans, and finally flags the source rows as
    ''' processed. A source row belongs to the month when month() and year() of its date match, so
    ''' any day of that calendar month counts. ProductTrans and DivisionTrans rows, by contrast,
    ''' must have MonthofStatistics equal to the given date exactly. Without TempTrans each
    ''' statement commits on its own. A failure partway leaves the earlier additions in place while
    ''' the source rows are still unflagged.
    ''' </summary>
    Public Shared Function UpdateSpecificProductTrans(ByVal MonthOfStatistics As Date, ByVal Con As System.Data.IDbConnection, Optional ByVal TempTrans As System.Data.IDbTransaction = Nothing)
        'updating producttrans based on productsaleinformation
        Dim ActionCommand As System.Data.SqlClient.SqlCommand
        ' One builder serves every statement. It is filled, sent and emptied with Remove before
        ' the next one is built.
        Dim strUpdate As System.Text.StringBuilder
        Try
            ' One command carries every statement. With TempTrans, each statement joins the
            ' caller's transaction.
            ActionCommand = New System.Data.SqlClient.SqlCommand
            With ActionCommand
                .Connection = Con
                If Not TempTrans Is Nothing Then
                    .Transaction = TempTrans
                End If
                .CommandType = CommandType.Text
                .CommandTimeout = 0
            End With

            strUpdate = New System.Text.StringBuilder
            'Sales
            strUpdate.Append(" update ProductTrans" & vbCrLf)
            ' Every total below follows this pattern: derived table x groups the qualifying rows
            ' per product, and the outer filter picks this row's product. Unflagged series 1 rows
            ' with quantities 2, 3 and 5 add 10 to the stored figure.
            strUpdate.Append(" set SaleQuantityWithoutReturn=isnull(SaleQuantityWithoutReturn,0)+(select QtySoldWOReturn from(select ProductSaleInformation.ProductCode," & vbCrLf)
            strUpdate.Append("				sum(ProductSaleInformation.Quantity) as QtySoldWOReturn" & vbCrLf)
            strUpdate.Append("				from ProductSaleInformation" & vbCrLf)
            strUpdate.Append("				where ProductSaleInformation.TransactionValidity=0 " & vbCrLf)
            ' Rows with AdjustmentMode 'R' are left out of the without-return totals. A NULL mode
            ' counts as blank and is kept.
            strUpdate.Append("				and isnull(ProductSaleInformation.AdjustmentMode,'')<>'R' " & vbCrLf)
            ' Only rows not yet flagged are added. The flag updates at the end of this method keep
            ' a second run from adding them again.
            strUpdate.Append("				and isnull(ProductSaleInformation.isstatisticsupdated,0)=0 " & vbCrLf)
            strUpdate.Append("				and ProductSaleInformation.SeriesTransId=1" & vbCrLf)
            ' month() and year() are compared separately, so every day of the calendar month
            ' qualifies: the 1st and the 31st both count.
            strUpdate.Append("				and (month(ProductSaleInformation.TransactionDate)=month('" & Format(MonthOfStatistics, "MM/dd/yy") & "') " & vbCrLf)
            strUpdate.Append("				and year(ProductSaleInformation.TransactionDate)=year('" & Format(MonthOfStatistics, "MM/dd/yy") & "'))			" & vbCrLf)
            strUpdate.Append("				group by ProductSaleInformation.ProductCode)x" & vbCrLf)
            ' The unqualified ProductCode resolves to x first, so this test compares x's product
            ' with the ProductTrans row being updated.
            strUpdate.Append("				where ProductCode=ProductTrans.ProductCode)," & vbCrLf)

            ' The value is the sum of TransactionAmount over the same rows, so quantity, value and
            ' VAT stay in step.
            strUpdate.Append(" SaleValueWithoutReturn=isnull(SaleValueWithoutReturn,0)+(select SaleValueWOReturn from(select ProductSaleInformation.ProductCode," & vbCrLf)
            strUpdate.Append("			Sum(ProductSaleInformation.TransactionAmount) as SaleValueWOReturn" & vbCrLf)
            strUpdate.Append("			from ProductSaleInformation" & vbCrLf)
            strUpdate.Append("			where ProductSaleInformation.TransactionValidity=0 " & vbCrLf)
            strUpdate.Append("			and isnull(ProductSaleInformation.isstatisticsupdated,0)=0 " & vbCrLf)
            strUpdate.Append("				and isnull(ProductSaleInformation.AdjustmentMode,'')<>'R' " & vbCrLf)
            strUpdate.Append("			and ProductSaleInformation.SeriesTransId=1" & vbCrLf)
            strUpdate.Append("			and (month(ProductSaleInformation.TransactionDate)=month('" & Format(MonthOfStatistics, "MM/dd/yy") & "') " & vbCrLf)
            strUpdate.Append("			and year(ProductSaleInformation.TransactionDate)=year('" & Format(MonthOfStatistics, "MM/dd/yy") & "'))" & vbCrLf)
            strUpdate.Append("			group by ProductSaleInformation.ProductCode)x" & vbCrLf)
            strUpdate.Append("			where ProductCode=ProductTrans.ProductCode)," & vbCrLf)

            ' VAT sums TaxAmount over the same rows.
            strUpdate.Append(" SaleVATWithoutReturn=isnull(SaleVATWithoutReturn,0)+(select SaleTaxWOReturn from(select ProductSaleInformation.ProductCode," & vbCrLf)
            strUpdate.Append("			Sum(ProductSaleInformation.TaxAmount) as SaleTaxWOReturn" & vbCrLf)
            strUpdate.Append("			from ProductSaleInformation" & vbCrLf)
            strUpdate.Append("			where ProductSaleInformation.TransactionValidity=0 " & vbCrLf)
            strUpdate.Append("			and isnull(ProductSaleInformation.isstatisticsupdated,0)=0 " & vbCrLf)
            strUpdate.Append("				and isnull(ProductSaleInformation.AdjustmentMode,'')<>'R' " & vbCrLf)
            strUpdate.Append("			and ProductSaleInformation.SeriesTransId=1" & vbCrLf)
            strUpdate.Append("			and (month(ProductSaleInformation.TransactionDate)=month('" & Format(MonthOfStatistics, "MM/dd/yy") & "') " & vbCrLf)
            strUpdate.Append("			and year(ProductSaleInformation.TransactionDate)=year('" & Format(MonthOfStatistics, "MM/dd/yy") & "'))" & vbCrLf)
            strUpdate.Append("			group by ProductSaleInformation.ProductCode)x" & vbCrLf)
            strUpdate.Append("			where ProductCode=ProductTrans.ProductCode)" & vbCrLf)

            ' The IN list limits the update to products that have qualifying rows. For any other
            ' product each correlated subquery returns NULL, and isnull(col,0)+NULL is NULL, which
            ' would wipe its running total. The filters in this list must stay identical to the
            ' ones inside the three subqueries. A product that passes the list but matches nothing
            ' in one subquery gets that column set to NULL.
            strUpdate.Append(" where MonthofStatistics='" & Format(MonthOfStatistics, "MM/dd/yy") & "'" & vbCrLf)
            strUpdate.Append(" and ProductCode in (select ProductSaleInformation.ProductCode" & vbCrLf)
            strUpdate.Append("			from ProductSaleInformation" & vbCrLf)
            strUpdate.Append("			where ProductSaleInformation.TransactionValidity=0 " & vbCrLf)
            strUpdate.Append("			and isnull(ProductSaleInformation.isstatisticsupdated,0)=0 " & vbCrLf)
            strUpdate.Append("				and isnull(ProductSaleInformation.AdjustmentMode,'')<>'R' " & vbCrLf)
            strUpdate.Append("			and ProductSaleInformation.SeriesTransId=1" & vbCrLf)
            strUpdate.Append("			and (month(ProductSaleInformation.TransactionDate)=month('" & Format(MonthOfStatistics, "MM/dd/yy") & "') " & vbCrLf)
            strUpdate.Append("			and year(ProductSaleInformation.TransactionDate)=year('" & Format(MonthOfStatistics, "MM/dd/yy") & "'))" & vbCrLf)
            strUpdate.Append("			group by ProductSaleInformation.ProductCode)" & vbCrLf)
            ActionCommand.CommandText = strUpdate.ToString
            ActionCommand.ExecuteNonQuery()
            ' The builder is emptied before the next statement is built.
            strUpdate.Remove(0, strUpdate.Length)

            strUpdate.Append(" update ProductTrans " & vbCrLf)
            ' The Last* updates overwrite rather than add, and they do not filter on
            ' isstatisticsupdated. They see every valid row of the month and give the same result
            ' however often they run. LastBillDate is the latest TransactionDate among the month's
            ' series 1 rows.
            strUpdate.Append(" set LastBillDate=(Select TransDate from	(select ProductSaleInformation.ProductCode," & vbCrLf)
            ' MAX over TransactionDate picks the latest day per product among the month's rows,
            ' flagged or not.
            strUpdate.Append(" 		max(ProductSaleInformation.TransactionDate) as TransDate" & vbCrLf)
            strUpdate.Append(" 		from ProductSaleInformation" & vbCrLf)
            strUpdate.Append(" 		where ProductSaleInformation.TransactionValidity=0 and" & vbCrLf)
            strUpdate.Append(" 		(month(ProductSaleInformation.TransactionDate)=month('" & Format(MonthOfStatistics, "MM/dd/yy") & "') " & vbCrLf)
            strUpdate.Append(" 		and year(ProductSaleInformation.TransactionDate)=year('" & Format(MonthOfStatistics, "MM/dd/yy") & "'))" & vbCrLf)
            strUpdate.Append(" 		and ProductSaleInformation.SeriesTransId=1" & vbCrLf)
            strUpdate.Append(" 		group by ProductSaleInformation.ProductCode)x" & vbCrLf)
            strUpdate.Append(" 		where ProductCode=ProductTrans.ProductCode)," & vbCrLf)
            ' Of the rows on that latest date, the highest BNumber wins: bills 104 and 107 on the
            ' same last day give 107. The date and the number come from separate subqueries and
            ' are tied together only through this join on the latest date.
            strUpdate.Append(" LastBillNumber=(Select BillNumber from (select ProductSaleInformation.ProductCode," & vbCrLf)
            ' BNumber is maximised only over rows on that latest date, not over the whole month.
            strUpdate.Append(" 		 max(ProductSaleInformation.BNumber) as BillNumber," & vbCrLf)
            strUpdate.Append(" 		 PSI1.TransDate as BillDate" & vbCrLf)
            strUpdate.Append(" 		 from ProductSaleInformation inner join " & vbCrLf)
            strUpdate.Append(" 		(select ProductSaleInformation.ProductCode,max(ProductSaleInformation.TransactionDate) as TransDate" & vbCrLf)
            strUpdate.Append(" 		from ProductSaleInformation" & vbCrLf)
            strUpdate.Append(" 		where ProductSaleInformation.TransactionValidity=0 and" & vbCrLf)
            strUpdate.Append(" 		(month(ProductSaleInformation.TransactionDate)=month('" & Format(MonthOfStatistics, "MM/dd/yy") & "') " & vbCrLf)
            strUpdate.Append(" 		and year(ProductSaleInformation.TransactionDate)=year('" & Format(MonthOfStatistics, "MM/dd/yy") & "'))" & vbCrLf)
            strUpdate.Append(" 		and ProductSaleInformation.SeriesTransId=1" & vbCrLf)
            strUpdate.Append(" 		group by ProductSaleInformation.ProductCode)PSI1" & vbCrLf)
            ' The join to PSI1 keeps only rows on the product's latest date. Grouping by product
            ' and date then leaves one row per product.
            strUpdate.Append(" 	        on PSI1.ProductCode=ProductSaleInformation.ProductCode and" & vbCrLf)
            strUpdate.Append(" 	        PSI1.TransDate=ProductSaleInformation.TransactionDate" & vbCrLf)
            strUpdate.Append(" 		group by ProductSaleInformation.ProductCode,PSI1.TransDate)x" & vbCrLf)
            strUpdate.Append(" 	        where ProductCode=ProductTrans.ProductCode)" & vbCrLf)
            ' Only products with a valid series 1 row this month are in the list. The Last*
            ' columns of other products keep the values already stored, such as those carried over
            ' from the previous month.
            strUpdate.Append(" where MonthofStatistics='" & Format(MonthOfStatistics, "MM/dd/yy") & "'" & vbCrLf)
            strUpdate.Append(" and ProductCode in (select ProductSaleInformation.ProductCode" & vbCrLf)
            strUpdate.Append(" 			from ProductSaleInformation" & vbCrLf)
            strUpdate.Append(" 			where ProductSaleInformation.TransactionValidity=0 " & vbCrLf)
            strUpdate.Append(" 			and ProductSaleInformation.SeriesTransId=1" & vbCrLf)
            strUpdate.Append(" 			and (month(ProductSaleInformation.TransactionDate)=month('" & Format(MonthOfStatistics, "MM/dd/yy") & "') " & vbCrLf)
            strUpdate.Append(" 			and year(ProductSaleInformation.TransactionDate)=year('" & Format(MonthOfStatistics, "MM/dd/yy") & "'))" & vbCrLf)
            strUpdate.Append(" 			group by ProductSaleInformation.ProductCode)")
            ' The date and number are written in one statement, so both columns change together
            ' for each listed product.
            ActionCommand.CommandText = strUpdate.ToString
            ActionCommand.ExecuteNonQuery()
            strUpdate.Remove(0, strUpdate.Length)

            'Sales return
            strUpdate.Append(" update ProductTrans " & vbCrLf)
            ' Series 2 rows are added here whatever their AdjustmentMode.
            strUpdate.Append(" set SaleReturnQuantity=isnull(SaleReturnQuantity,0)+(select SalesReturn from(select ProductSaleInformation.ProductCode," & vbCrLf)
            ' Series 2 quantities are summed as stored. The three return columns share one filter.
            strUpdate.Append(" 			sum(ProductSaleInformation.Quantity) as SalesReturn" & vbCrLf)
            strUpdate.Append(" 			from ProductSaleInformation" & vbCrLf)
            strUpdate.Append(" 			where ProductSaleInformation.TransactionValidity=0 " & vbCrLf)
            strUpdate.Append(" 			and isnull(ProductSaleInformation.isstatisticsupdated,0)=0 " & vbCrLf)
            strUpdate.Append(" 			and ProductSaleInformation.SeriesTransId=2" & vbCrLf)
            strUpdate.Append(" 			and (month(ProductSaleInformation.TransactionDate)=month('" & Format(MonthOfStatistics, "MM/dd/yy") & "') " & vbCrLf)
            strUpdate.Append(" 			and year(ProductSaleInformation.TransactionDate)=year('" & Format(MonthOfStatistics, "MM/dd/yy") & "'))" & vbCrLf)
            strUpdate.Append(" 			group by ProductSaleInformation.ProductCode)x" & vbCrLf)
            strUpdate.Append(" 			where ProductCode=ProductTrans.ProductCode)," & vbCrLf)
            strUpdate.Append(" SaleReturnValue=isnull(SaleReturnValue,0)+(Select SalesReturnValue from(select ProductSaleInformation.ProductCode," & vbCrLf)
            strUpdate.Append(" 		Sum(ProductSaleInformation.TransactionAmount) as SalesReturnValue" & vbCrLf)
            strUpdate.Append(" 		from ProductSaleInformation" & vbCrLf)
            strUpdate.Append(" 		where ProductSaleInformation.TransactionValidity=0 " & vbCrLf)
            strUpdate.Append(" 		and isnull(ProductSaleInformation.isstatisticsupdated,0)=0 " & vbCrLf)
            strUpdate.Append(" 		and ProductSaleInformation.SeriesTransId=2" & vbCrLf)
            strUpdate.Append(" 		and (month(ProductSaleInformation.TransactionDate)=month('" & Format(MonthOfStatistics, "MM/dd/yy") & "') " & vbCrLf)
            strUpdate.Append(" 		and year(ProductSaleInformation.TransactionDate)=year('" & Format(MonthOfStatistics, "MM/dd/yy") & "'))" & vbCrLf)
            strUpdate.Append(" 		group by ProductSaleInformation.ProductCode)x" & vbCrLf)
            strUpdate.Append(" 		where ProductCode=ProductTrans.ProductCode)," & vbCrLf)
            strUpdate.Append(" SaleReturnVAT= isnull(SaleReturnVAT,0)+(Select SalesReturnTax from(select ProductSaleInformation.ProductCode," & vbCrLf)
            strUpdate.Append(" 		Sum(ProductSaleInformation.TaxAmount) as SalesReturnTax" & vbCrLf)
            strUpdate.Append(" 		from ProductSaleInformation" & vbCrLf)
            strUpdate.Append(" 		where ProductSaleInformation.TransactionValidity=0 " & vbCrLf)
            strUpdate.Append(" 		and isnull(ProductSaleInformation.isstatisticsupdated,0)=0 " & vbCrLf)
            strUpdate.Append(" 		and ProductSaleInformation.SeriesTransId=2" & vbCrLf)
            strUpdate.Append(" 		and (month(ProductSaleInformation.TransactionDate)=month('" & Format(MonthOfStatistics, "MM/dd/yy") & "') " & vbCrLf)
            strUpdate.Append(" 		and year(ProductSaleInformation.TransactionDate)=year('" & Format(MonthOfStatistics, "MM/dd/yy") & "'))" & vbCrLf)
            strUpdate.Append(" 		group by ProductSaleInformation.ProductCode)x" & vbCrLf)
            strUpdate.Append(" 		where ProductCode=ProductTrans.ProductCode)" & vbCrLf)
            strUpdate.Append(" where MonthofStatistics='" & Format(MonthOfStatistics, "MM/dd/yy") & "'" & vbCrLf)
            ' The IN list uses the same series 2 filter, likewise without an AdjustmentMode test,
            ' matching the subqueries.
            strUpdate.Append(" and ProductCode in (select ProductSaleInformation.ProductCode" & vbCrLf)
            strUpdate.Append(" 			from ProductSaleInformation" & vbCrLf)
            strUpdate.Append(" where ProductSaleInformation.TransactionValidity=0 " & vbCrLf)
            strUpdate.Append(" 			and isnull(ProductSaleInformation.isstatisticsupdated,0)=0 " & vbCrLf)
            strUpdate.Append(" 			and ProductSaleInformation.SeriesTransId=2" & vbCrLf)
            strUpdate.Append(" 			and (month(ProductSaleInformation.TransactionDate)=month('" & Format(MonthOfStatistics, "MM/dd/yy") & "') " & vbCrLf)
            strUpdate.Append(" 			and year(ProductSaleInformation.TransactionDate)=year('" & Format(MonthOfStatistics, "MM/dd/yy") & "'))" & vbCrLf)
            strUpdate.Append(" 			group by ProductSaleInformation.ProductCode)")
            ActionCommand.CommandText = strUpdate.ToString
            ActionCommand.ExecuteNonQuery()
            strUpdate.Remove(0, strUpdate.Length)

            strUpdate.Append(" update ProductTrans " & vbCrLf)
            ' Same latest-date and highest-number rule as LastBillDate and LastBillNumber, for
            ' series 2.
            strUpdate.Append(" set LastSalesReturnDate=(Select TransDate from	(select ProductSaleInformation.ProductCode," & vbCrLf)
            strUpdate.Append(" 		max(ProductSaleInformation.TransactionDate) as TransDate" & vbCrLf)
            strUpdate.Append(" 		from ProductSaleInformation" & vbCrLf)
            strUpdate.Append(" 		where ProductSaleInformation.TransactionValidity=0 and" & vbCrLf)
            strUpdate.Append(" 		(month(ProductSaleInformation.TransactionDate)=month('" & Format(MonthOfStatistics, "MM/dd/yy") & "') " & vbCrLf)
            strUpdate.Append(" 		and year(ProductSaleInformation.TransactionDate)=year('" & Format(MonthOfStatistics, "MM/dd/yy") & "'))" & vbCrLf)
            strUpdate.Append(" 		and ProductSaleInformation.SeriesTransId=2" & vbCrLf)
            strUpdate.Append(" 		group by ProductSaleInformation.ProductCode)x" & vbCrLf)
            strUpdate.Append(" 		where ProductCode=ProductTrans.ProductCode)," & vbCrLf)
            ' Same number rule as for bills: the highest BNumber on the latest series 2 date.
            strUpdate.Append(" LastSalesReturnNumber=(Select BillNumber from (select ProductSaleInformation.ProductCode," & vbCrLf)
            strUpdate.Append(" 		 max(ProductSaleInformation.BNumber) as BillNumber," & vbCrLf)
            strUpdate.Append(" 		 PSI1.TransDate as BillDate" & vbCrLf)
            strUpdate.Append(" 		 from ProductSaleInformation inner join " & vbCrLf)
            strUpdate.Append(" 		(select ProductSaleInformation.ProductCode,max(ProductSaleInformation.TransactionDate) as TransDate" & vbCrLf)
            strUpdate.Append(" 		from ProductSaleInformation" & vbCrLf)
            strUpdate.Append(" 		where ProductSaleInformation.TransactionValidity=0 and" & vbCrLf)
            strUpdate.Append(" 		(month(ProductSaleInformation.TransactionDate)=month('" & Format(MonthOfStatistics, "MM/dd/yy") & "') " & vbCrLf)
            strUpdate.Append(" 		and year(ProductSaleInformation.TransactionDate)=year('" & Format(MonthOfStatistics, "MM/dd/yy") & "'))" & vbCrLf)
            strUpdate.Append(" 		and ProductSaleInformation.SeriesTransId=2" & vbCrLf)
            strUpdate.Append(" 		group by ProductSaleInformation.ProductCode)PSI1" & vbCrLf)
            strUpdate.Append(" 	        on PSI1.ProductCode=ProductSaleInformation.ProductCode and" & vbCrLf)
            strUpdate.Append(" 	        PSI1.TransDate=ProductSaleInformation.TransactionDate" & vbCrLf)
            strUpdate.Append(" 		group by ProductSaleInformation.ProductCode,PSI1.TransDate)x" & vbCrLf)
            strUpdate.Append(" 	        where ProductCode=ProductTrans.ProductCode)" & vbCrLf)
            strUpdate.Append(" where MonthofStatistics='" & Format(MonthOfStatistics, "MM/dd/yy") & "'" & vbCrLf)
            strUpdate.Append(" and ProductCode in (select ProductSaleInformation.ProductCode" & vbCrLf)
            strUpdate.Append(" 			from ProductSaleInformation" & vbCrLf)
            strUpdate.Append(" 			where ProductSaleInformation.TransactionValidity=0 " & vbCrLf)
            strUpdate.Append(" 			and ProductSaleInformation.SeriesTransId=2" & vbCrLf)
            strUpdate.Append(" 			and (month(ProductSaleInformation.TransactionDate)=month('" & Format(MonthOfStatistics, "MM/dd/yy") & "') " & vbCrLf)
            strUpdate.Append(" 			and year(ProductSaleInformation.TransactionDate)=year('" & Format(MonthOfStatistics, "MM/dd/yy") & "'))" & vbCrLf)
            strUpdate.Append(" 			group by ProductSaleInformation.ProductCode)")
            ActionCommand.CommandText = strUpdate.ToString
            ActionCommand.ExecuteNonQuery()
            strUpdate.Remove(0, strUpdate.Length)

            strUpdate.Append(" Update ProductTrans" & vbCrLf)
            ' SaleQuantity, SaleValue and SaleVAT take series 1 and 2 together. Series 2 rows are
            ' therefore counted both here and in SaleReturnQuantity, except those with
            ' AdjustmentMode 'R', which only the return columns take. SaleQuantityWithoutReturn
            ' holds series 1 alone.
            strUpdate.Append(" set SaleQuantity=isnull(SaleQuantity,0)+(select SalesQty from(select ProductSaleInformation.ProductCode," & vbCrLf)
            strUpdate.Append(" 		sum(ProductSaleInformation.Quantity) as SalesQty" & vbCrLf)
            strUpdate.Append(" 		from ProductSaleInformation" & vbCrLf)
            strUpdate.Append(" 		where ProductSaleInformation.TransactionValidity=0 " & vbCrLf)
            strUpdate.Append(" 		and isnull(ProductSaleInformation.isstatisticsupdated,0)=0 " & vbCrLf)
            strUpdate.Append("				and isnull(ProductSaleInformation.AdjustmentMode,'')<>'R' " & vbCrLf)
            ' Series 1 quantity 10 and series 2 quantity 3 make SaleQuantity grow by 13,
            ' SaleReturnQuantity by 3 and SaleQuantityWithoutReturn by 10.
            strUpdate.Append(" 		and(ProductSaleInformation.SeriesTransId=1 or ProductSaleInformation.SeriesTransId=2)" & vbCrLf)
            strUpdate.Append(" 		and (month(ProductSaleInformation.TransactionDate)=month('" & Format(MonthOfStatistics, "MM/dd/yy") & "') " & vbCrLf)
            strUpdate.Append(" 		and year(ProductSaleInformation.TransactionDate)=year('" & Format(MonthOfStatistics, "MM/dd/yy") & "'))" & vbCrLf)
            strUpdate.Append(" 		group by ProductSaleInformation.ProductCode)x" & vbCrLf)
            strUpdate.Append(" 		where ProductCode=ProductTrans.ProductCode)," & vbCrLf)
            ' The value uses the same series 1 and 2 filter as the quantity.
            strUpdate.Append(" SaleValue=isnull(SaleValue,0)+(select SalesValue from(select ProductSaleInformation.ProductCode," & vbCrLf)
            strUpdate.Append(" 		Sum(ProductSaleInformation.TransactionAmount) as SalesValue	" & vbCrLf)
            strUpdate.Append(" 		from ProductSaleInformation" & vbCrLf)
            strUpdate.Append(" 		where ProductSaleInformation.TransactionValidity=0 " & vbCrLf)
            strUpdate.Append(" 		and isnull(ProductSaleInformation.isstatisticsupdated,0)=0 " & vbCrLf)
            strUpdate.Append("				and isnull(ProductSaleInformation.AdjustmentMode,'')<>'R' " & vbCrLf)
            strUpdate.Append(" 		and(ProductSaleInformation.SeriesTransId=1 or ProductSaleInformation.SeriesTransId=2)" & vbCrLf)
            strUpdate.Append(" 		and (month(ProductSaleInformation.TransactionDate)=month('" & Format(MonthOfStatistics, "MM/dd/yy") & "') " & vbCrLf)
            strUpdate.Append(" 		and year(ProductSaleInformation.TransactionDate)=year('" & Format(MonthOfStatistics, "MM/dd/yy") & "'))" & vbCrLf)
            strUpdate.Append(" 		group by ProductSaleInformation.ProductCode)x" & vbCrLf)
            strUpdate.Append(" 		where ProductCode=ProductTrans.ProductCode)," & vbCrLf)
            ' VAT likewise sums TaxAmount for series 1 and 2 together.
            strUpdate.Append(" SaleVAT=isnull(SaleVAT,0)+(Select SalesTax from(select ProductSaleInformation.ProductCode," & vbCrLf)
            strUpdate.Append(" 	Sum(ProductSaleInformation.TaxAmount) as SalesTax" & vbCrLf)
            strUpdate.Append(" 	from ProductSaleInformation" & vbCrLf)
            strUpdate.Append(" 	where ProductSaleInformation.TransactionValidity=0 " & vbCrLf)
            strUpdate.Append(" 	and isnull(ProductSaleInformation.isstatisticsupdated,0)=0 " & vbCrLf)
            strUpdate.Append("				and isnull(ProductSaleInformation.AdjustmentMode,'')<>'R' " & vbCrLf)
            strUpdate.Append(" 	and(ProductSaleInformation.SeriesTransId=1 or ProductSaleInformation.SeriesTransId=2)" & vbCrLf)
            strUpdate.Append(" 	and (month(ProductSaleInformation.TransactionDate)=month('" & Format(MonthOfStatistics, "MM/dd/yy") & "') " & vbCrLf)
            strUpdate.Append(" 	and year(ProductSaleInformation.TransactionDate)=year('" & Format(MonthOfStatistics, "MM/dd/yy") & "'))" & vbCrLf)
            strUpdate.Append(" 	group by ProductSaleInformation.ProductCode)x" & vbCrLf)
            strUpdate.Append(" 	where ProductCode=ProductTrans.ProductCode)" & vbCrLf)
            strUpdate.Append(" where MonthofStatistics='" & Format(MonthOfStatistics, "MM/dd/yy") & "'" & vbCrLf)
            ' The IN list repeats the combined filter, so every product it admits has at least one
            ' row for all three sums.
            strUpdate.Append(" and ProductCode in (select ProductSaleInformation.ProductCode" & vbCrLf)
            strUpdate.Append(" 	from ProductSaleInformation" & vbCrLf)
            strUpdate.Append(" 	where ProductSaleInformation.TransactionValidity=0 " & vbCrLf)
            strUpdate.Append(" 	and isnull(ProductSaleInformation.isstatisticsupdated,0)=0 " & vbCrLf)
            strUpdate.Append("				and isnull(ProductSaleInformation.AdjustmentMode,'')<>'R' " & vbCrLf)
            strUpdate.Append(" 	and(ProductSaleInformation.SeriesTransId=1 or ProductSaleInformation.SeriesTransId=2)" & vbCrLf)
            strUpdate.Append(" 	and (month(ProductSaleInformation.TransactionDate)=month('" & Format(MonthOfStatistics, "MM/dd/yy") & "') " & vbCrLf)
            strUpdate.Append(" 	and year(ProductSaleInformation.TransactionDate)=year('" & Format(MonthOfStatistics, "MM/dd/yy") & "'))" & vbCrLf)
            strUpdate.Append(" 	group by ProductSaleInformation.ProductCode)")
            ActionCommand.CommandText = strUpdate.ToString
            ActionCommand.ExecuteNonQuery()
            strUpdate.Remove(0, strUpdate.Length)

            'sales dc
            strUpdate.Append(" Update ProductTrans" & vbCrLf)
            ' Series 15 rows are split on ReferenceNumber. Rows with none, NULL or blank, add to
            ' the SalesDcIssued columns; rows with one add to the SalesDCReceived columns below.
            ' The same ReferenceNumber test appears in each subquery and in the IN list.
            strUpdate.Append(" set SalesDcIssuedQuantity=isnull(SalesDcIssuedQuantity,0)+(select salesQty from(select ProductSaleInformation.ProductCode,sum(ProductSaleInformation.Quantity) as SalesQty" & vbCrLf)
            strUpdate.Append(" 		from ProductSaleInformation" & vbCrLf)
            strUpdate.Append(" 		where ProductSaleInformation.TransactionValidity=0 " & vbCrLf)
            strUpdate.Append(" 		and isnull(ProductSaleInformation.isstatisticsupdated,0)=0 " & vbCrLf)
            strUpdate.Append(" 		and ProductSaleInformation.SeriesTransId=15 " & vbCrLf)
            strUpdate.Append(" 		and (month(ProductSaleInformation.TransactionDate)=month('" & Format(MonthOfStatistics, "MM/dd/yy") & "') " & vbCrLf)
            strUpdate.Append(" 		and year(ProductSaleInformation.TransactionDate)=year('" & Format(MonthOfStatistics, "MM/dd/yy") & "'))" & vbCrLf)
            ' isnull turns a NULL ReferenceNumber into an empty string, so NULL and blank land
            ' together on the issued side.
            strUpdate.Append(" 		and isnull(ReferenceNumber,'')=''" & vbCrLf)
            strUpdate.Append(" 		group by ProductSaleInformation.ProductCode)x where x.ProductCode=ProductTrans.ProductCode)," & vbCrLf)
            strUpdate.Append(" SalesDcIssuedValue=isnull(SalesDcIssuedValue,0)+(select salesvalue from(select ProductSaleInformation.ProductCode," & vbCrLf)
            strUpdate.Append(" 		Sum(ProductSaleInformation.TransactionAmount) as SalesValue	" & vbCrLf)
            strUpdate.Append(" 		from ProductSaleInformation" & vbCrLf)
            strUpdate.Append(" 		where ProductSaleInformation.TransactionValidity=0 " & vbCrLf)
            strUpdate.Append(" 		and isnull(ProductSaleInformation.isstatisticsupdated,0)=0 " & vbCrLf)
            strUpdate.Append(" 		and ProductSaleInformation.SeriesTransId=15" & vbCrLf)
            strUpdate.Append(" 		and (month(ProductSaleInformation.TransactionDate)=month('" & Format(MonthOfStatistics, "MM/dd/yy") & "') " & vbCrLf)
            strUpdate.Append(" 		and year(ProductSaleInformation.TransactionDate)=year('" & Format(MonthOfStatistics, "MM/dd/yy") & "'))" & vbCrLf)
            strUpdate.Append(" 		and isnull(ReferenceNumber,'')=''" & vbCrLf)
            strUpdate.Append(" 		group by ProductSaleInformation.ProductCode)x where x.ProductCode=ProductTrans.ProductCode)," & vbCrLf)
            strUpdate.Append(" SalesDcIssuedVAT=isnull(SalesDcIssuedVAT,0)+(select salestax from(select ProductSaleInformation.ProductCode," & vbCrLf)
            strUpdate.Append(" 		Sum(ProductSaleInformation.TaxAmount) as SalesTax" & vbCrLf)
            strUpdate.Append(" 		from ProductSaleInformation" & vbCrLf)
            strUpdate.Append(" 		where ProductSaleInformation.TransactionValidity=0 " & vbCrLf)
            strUpdate.Append(" 		and isnull(ProductSaleInformation.isstatisticsupdated,0)=0 " & vbCrLf)
            strUpdate.Append(" 		and ProductSaleInformation.SeriesTransId=15" & vbCrLf)
            strUpdate.Append(" 		and (month(ProductSaleInformation.TransactionDate)=month('" & Format(MonthOfStatistics, "MM/dd/yy") & "') " & vbCrLf)
            strUpdate.Append(" 		and year(ProductSaleInformation.TransactionDate)=year('" & Format(MonthOfStatistics, "MM/dd/yy") & "'))" & vbCrLf)
            strUpdate.Append(" 		and isnull(ReferenceNumber,'')=''" & vbCrLf)
            strUpdate.Append(" 		group by ProductSaleInformation.ProductCode)x " & vbCrLf)
            strUpdate.Append(" 		where x.ProductCode=ProductTrans.ProductCode)" & vbCrLf)
            strUpdate.Append(" where MonthofStatistics='" & Format(MonthOfStatistics, "MM/dd/yy") & "'" & vbCrLf)
            ' The IN list carries the same ReferenceNumber test, so only products with issued rows
            ' are touched.
            strUpdate.Append(" and ProductCode in (select ProductSaleInformation.ProductCode" & vbCrLf)
            strUpdate.Append(" 		from ProductSaleInformation" & vbCrLf)
            strUpdate.Append(" 		where ProductSaleInformation.TransactionValidity=0 " & vbCrLf)
            strUpdate.Append(" 		and isnull(ProductSaleInformation.isstatisticsupdated,0)=0 " & vbCrLf)
            strUpdate.Append(" 		and ProductSaleInformation.SeriesTransId=15 " & vbCrLf)
            strUpdate.Append(" 		and (month(ProductSaleInformation.TransactionDate)=month('" & Format(MonthOfStatistics, "MM/dd/yy") & "') " & vbCrLf)
            strUpdate.Append(" 		and year(ProductSaleInformation.TransactionDate)=year('" & Format(MonthOfStatistics, "MM/dd/yy") & "'))" & vbCrLf)
            strUpdate.Append(" 		and isnull(ReferenceNumber,'')=''" & vbCrLf)
            strUpdate.Append(" 		group by ProductSaleInformation.ProductCode)")
            ActionCommand.CommandText = strUpdate.ToString
            ActionCommand.ExecuteNonQuery()
            strUpdate.Remove(0, strUpdate.Length)

            strUpdate.Append(" update ProductTrans " & vbCrLf)
            ' Uses the same ReferenceNumber test as the totals above, so issued and received dates
            ' are tracked apart.
            strUpdate.Append(" set LastSalesDCIssuedDate=(Select TransDate from (select ProductSaleInformation.ProductCode," & vbCrLf)
            strUpdate.Append(" 		max(ProductSaleInformation.TransactionDate) as TransDate" & vbCrLf)
            strUpdate.Append(" 		from ProductSaleInformation" & vbCrLf)
            strUpdate.Append(" 		where ProductSaleInformation.TransactionValidity=0 and" & vbCrLf)
            strUpdate.Append(" 		(month(ProductSaleInformation.TransactionDate)=month('" & Format(MonthOfStatistics, "MM/dd/yy") & "') " & vbCrLf)
            strUpdate.Append(" 		and year(ProductSaleInformation.TransactionDate)=year('" & Format(MonthOfStatistics, "MM/dd/yy") & "'))" & vbCrLf)
            strUpdate.Append(" 		and ProductSaleInformation.SeriesTransId=15" & vbCrLf)
            strUpdate.Append(" 		and isnull(ReferenceNumber,'')=''" & vbCrLf)
            strUpdate.Append(" 		group by ProductSaleInformation.ProductCode)x" & vbCrLf)
            strUpdate.Append(" 		where ProductCode=ProductTrans.ProductCode)," & vbCrLf)
            ' Highest BNumber among series 15 rows without a ReferenceNumber on the latest such
            ' date.
            strUpdate.Append(" LastSalesDCIssuedNumber=(Select BillNumber from (select ProductSaleInformation.ProductCode," & vbCrLf)
            strUpdate.Append(" 		 max(ProductSaleInformation.BNumber) as BillNumber," & vbCrLf)
            strUpdate.Append(" 		 PSI1.TransDate as BillDate" & vbCrLf)
            strUpdate.Append(" 		 from ProductSaleInformation inner join " & vbCrLf)
            strUpdate.Append(" 		(select ProductSaleInformation.ProductCode,max(ProductSaleInformation.TransactionDate) as TransDate" & vbCrLf)
            strUpdate.Append(" 		from ProductSaleInformation" & vbCrLf)
            strUpdate.Append(" 		where ProductSaleInformation.TransactionValidity=0 and" & vbCrLf)
            strUpdate.Append(" 		(month(ProductSaleInformation.TransactionDate)=month('" & Format(MonthOfStatistics, "MM/dd/yy") & "') " & vbCrLf)
            strUpdate.Append(" 		and year(ProductSaleInformation.TransactionDate)=year('" & Format(MonthOfStatistics, "MM/dd/yy") & "'))" & vbCrLf)
            strUpdate.Append(" 		and ProductSaleInformation.SeriesTransId=15" & vbCrLf)
            strUpdate.Append(" 		and isnull(ReferenceNumber,'')=''" & vbCrLf)
            strUpdate.Append(" 		group by ProductSaleInformation.ProductCode)PSI1" & vbCrLf)
            strUpdate.Append(" 	        on PSI1.ProductCode=ProductSaleInformation.ProductCode and" & vbCrLf)
            strUpdate.Append(" 	        PSI1.TransDate=ProductSaleInformation.TransactionDate" & vbCrLf)
            strUpdate.Append(" 		group by ProductSaleInformation.ProductCode,PSI1.TransDate)x" & vbCrLf)
            strUpdate.Append(" 	        where ProductCode=ProductTrans.ProductCode)" & vbCrLf)
            strUpdate.Append(" where MonthofStatistics='" & Format(MonthOfStatistics, "MM/dd/yy") & "'" & vbCrLf)
            strUpdate.Append(" and ProductCode in (select ProductSaleInformation.ProductCode" & vbCrLf)
            strUpdate.Append(" 			from ProductSaleInformation" & vbCrLf)
            strUpdate.Append(" 			where ProductSaleInformation.TransactionValidity=0 " & vbCrLf)
            strUpdate.Append(" 			and ProductSaleInformation.SeriesTransId=15" & vbCrLf)
            ' The IN list uses the issued-side test, so a product with only received rows keeps
            ' its LastSalesDCIssued values.
            strUpdate.Append(" 			and isnull(ReferenceNumber,'')=''" & vbCrLf)
            strUpdate.Append(" 			and (month(ProductSaleInformation.TransactionDate)=month('" & Format(MonthOfStatistics, "MM/dd/yy") & "') " & vbCrLf)
            strUpdate.Append(" 			and year(ProductSaleInformation.TransactionDate)=year('" & Format(MonthOfStatistics, "MM/dd/yy") & "'))" & vbCrLf)
            strUpdate.Append(" 			group by ProductSaleInformation.ProductCode)")
            ActionCommand.CommandText = strUpdate.ToString
            ActionCommand.ExecuteNonQuery()
            strUpdate.Remove(0, strUpdate.Length)

            'Sales DC Received
            strUpdate.Append(" Update ProductTrans" & vbCrLf)
            ' Series 15 rows that carry a ReferenceNumber.
            strUpdate.Append(" set SalesDCReceivedQuantity=isnull(SalesDCReceivedQuantity,0)+(select salesQty from(select ProductSaleInformation.ProductCode," & vbCrLf)
            ' Received quantities use the opposite ReferenceNumber test, so each series 15 row
            ' lands in exactly one of the two sets.
            strUpdate.Append(" 			sum(ProductSaleInformation.Quantity) as SalesQty" & vbCrLf)
            strUpdate.Append(" 			from ProductSaleInformation" & vbCrLf)
            strUpdate.Append(" 			where ProductSaleInformation.TransactionValidity=0 " & vbCrLf)
            strUpdate.Append(" 			and isnull(ProductSaleInformation.isstatisticsupdated,0)=0 " & vbCrLf)
            strUpdate.Append(" 			and ProductSaleInformation.SeriesTransId=15 " & vbCrLf)
            strUpdate.Append(" 			and (month(ProductSaleInformation.TransactionDate)=month('" & Format(MonthOfStatistics, "MM/dd/yy") & "') " & vbCrLf)
            strUpdate.Append(" 			and year(ProductSaleInformation.TransactionDate)=year('" & Format(MonthOfStatistics, "MM/dd/yy") & "'))" & vbCrLf)
            strUpdate.Append(" 			and isnull(ReferenceNumber,'')<>''" & vbCrLf)
            strUpdate.Append(" 			group by ProductSaleInformation.ProductCode)x where x.ProductCode=ProductTrans.ProductCode)," & vbCrLf)
            strUpdate.Append(" SalesDCReceivedValue=isnull(SalesDCReceivedValue,0)+(select salesvalue from(select  ProductSaleInformation.ProductCode," & vbCrLf)
            strUpdate.Append(" 			Sum(ProductSaleInformation.TransactionAmount) as SalesValue	" & vbCrLf)
            strUpdate.Append(" 			from ProductSaleInformation" & vbCrLf)
            strUpdate.Append(" 			where ProductSaleInformation.TransactionValidity=0 " & vbCrLf)
            strUpdate.Append(" 			and isnull(ProductSaleInformation.isstatisticsupdated,0)=0 " & vbCrLf)
            strUpdate.Append(" 			and ProductSaleInformation.SeriesTransId=15" & vbCrLf)
            strUpdate.Append(" 			and (month(ProductSaleInformation.TransactionDate)=month('" & Format(MonthOfStatistics, "MM/dd/yy") & "') " & vbCrLf)
            strUpdate.Append(" 			and year(ProductSaleInformation.TransactionDate)=year('" & Format(MonthOfStatistics, "MM/dd/yy") & "'))" & vbCrLf)
            strUpdate.Append(" 			and isnull(ReferenceNumber,'')<>''" & vbCrLf)
            strUpdate.Append(" 			group by ProductSaleInformation.ProductCode)x where x.ProductCode=ProductTrans.ProductCode)," & vbCrLf)
            strUpdate.Append(" SalesDCReceivedVAT=isnull(SalesDCReceivedVAT,0)+(select salestax from(select  ProductSaleInformation.ProductCode," & vbCrLf)
            strUpdate.Append(" 			Sum(ProductSaleInformation.TaxAmount) as SalesTax" & vbCrLf)
            strUpdate.Append(" 			from ProductSaleInformation" & vbCrLf)
            strUpdate.Append(" 			where ProductSaleInformation.TransactionValidity=0 " & vbCrLf)
            strUpdate.Append(" 			and isnull(ProductSaleInformation.isstatisticsupdated,0)=0 " & vbCrLf)
            strUpdate.Append(" 			and ProductSaleInformation.SeriesTransId=15 " & vbCrLf)
            strUpdate.Append(" 			and (month(ProductSaleInformation.TransactionDate)=month('" & Format(MonthOfStatistics, "MM/dd/yy") & "') " & vbCrLf)
            strUpdate.Append(" 			and year(ProductSaleInformation.TransactionDate)=year('" & Format(MonthOfStatistics, "MM/dd/yy") & "'))" & vbCrLf)
            strUpdate.Append(" 			and isnull(ReferenceNumber,'')<>''" & vbCrLf)
            strUpdate.Append(" 			group by ProductSaleInformation.ProductCode)x where x.ProductCode=ProductTrans.ProductCode)" & vbCrLf)
            strUpdate.Append(" where MonthofStatistics='" & Format(MonthOfStatistics, "MM/dd/yy") & "'" & vbCrLf)
            ' The IN list again limits the update to products with received rows, so other
            ' products keep their totals.
            strUpdate.Append(" and ProductCode in (select  ProductSaleInformation.ProductCode" & vbCrLf)
            strUpdate.Append(" 			from ProductSaleInformation" & vbCrLf)
            strUpdate.Append(" 			where ProductSaleInformation.TransactionValidity=0 " & vbCrLf)
            strUpdate.Append(" 			and isnull(ProductSaleInformation.isstatisticsupdated,0)=0 " & vbCrLf)
            strUpdate.Append(" 			and ProductSaleInformation.SeriesTransId=15 " & vbCrLf)
            strUpdate.Append(" 			and (month(ProductSaleInformation.TransactionDate)=month('" & Format(MonthOfStatistics, "MM/dd/yy") & "') " & vbCrLf)
            strUpdate.Append(" 			and year(ProductSaleInformation.TransactionDate)=year('" & Format(MonthOfStatistics, "MM/dd/yy") & "'))" & vbCrLf)
            strUpdate.Append(" 			and isnull(ReferenceNumber,'')<>''" & vbCrLf)
            strUpdate.Append(" 			group by ProductSaleInformation.ProductCode)" & vbCrLf)
            ActionCommand.CommandText = strUpdate.ToString
            ActionCommand.ExecuteNonQuery()
            strUpdate.Remove(0, strUpdate.Length)

            strUpdate.Append(" update ProductTrans " & vbCrLf)
            strUpdate.Append(" set LastSalesDCReceivedDate=(Select TransDate from (select ProductSaleInformation.ProductCode," & vbCrLf)
            strUpdate.Append(" 		max(ProductSaleInformation.TransactionDate) as TransDate" & vbCrLf)
            strUpdate.Append(" 		from ProductSaleInformation" & vbCrLf)
            strUpdate.Append(" 		where ProductSaleInformation.TransactionValidity=0 and" & vbCrLf)
            strUpdate.Append(" 		(month(ProductSaleInformation.TransactionDate)=month('" & Format(MonthOfStatistics, "MM/dd/yy") & "') " & vbCrLf)
            strUpdate.Append(" 		and year(ProductSaleInformation.TransactionDate)=year('" & Format(MonthOfStatistics, "MM/dd/yy") & "'))" & vbCrLf)
            strUpdate.Append(" 		and ProductSaleInformation.SeriesTransId=15" & vbCrLf)
            strUpdate.Append(" 		and isnull(ReferenceNumber,'')<>''" & vbCrLf)
            strUpdate.Append(" 		group by ProductSaleInformation.ProductCode)x" & vbCrLf)
            strUpdate.Append(" 		where ProductCode=ProductTrans.ProductCode)," & vbCrLf)
            ' Highest BNumber among series 15 rows with a ReferenceNumber on the latest such date.
            strUpdate.Append(" LastSalesDCReceivedNumber=(Select BillNumber from (select ProductSaleInformation.ProductCode," & vbCrLf)
            strUpdate.Append(" 		 max(ProductSaleInformation.BNumber) as BillNumber," & vbCrLf)
            strUpdate.Append(" 		 PSI1.TransDate as BillDate" & vbCrLf)
            strUpdate.Append(" 		 from ProductSaleInformation inner join " & vbCrLf)
            strUpdate.Append(" 		(select ProductSaleInformation.ProductCode,max(ProductSaleInformation.TransactionDate) as TransDate" & vbCrLf)
            strUpdate.Append(" 		from ProductSaleInformation" & vbCrLf)
            strUpdate.Append(" 		where ProductSaleInformation.TransactionValidity=0 and" & vbCrLf)
            strUpdate.Append(" 		(month(ProductSaleInformation.TransactionDate)=month('" & Format(MonthOfStatistics, "MM/dd/yy") & "') " & vbCrLf)
            strUpdate.Append(" 		and year(ProductSaleInformation.TransactionDate)=year('" & Format(MonthOfStatistics, "MM/dd/yy") & "'))" & vbCrLf)
            strUpdate.Append(" 		and ProductSaleInformation.SeriesTransId=15" & vbCrLf)
            strUpdate.Append(" 		and isnull(ReferenceNumber,'')<>''" & vbCrLf)
            strUpdate.Append(" 		group by ProductSaleInformation.ProductCode)PSI1" & vbCrLf)
            strUpdate.Append(" 	        on PSI1.ProductCode=ProductSaleInformation.ProductCode and" & vbCrLf)
            strUpdate.Append(" 	        PSI1.TransDate=ProductSaleInformation.TransactionDate" & vbCrLf)
            strUpdate.Append(" 		group by ProductSaleInformation.ProductCode,PSI1.TransDate)x" & vbCrLf)
            strUpdate.Append(" 	        where ProductCode=ProductTrans.ProductCode)" & vbCrLf)
            strUpdate.Append(" where MonthofStatistics='" & Format(MonthOfStatistics, "MM/dd/yy") & "'" & vbCrLf)
            strUpdate.Append(" and ProductCode in (select ProductSaleInformation.ProductCode" & vbCrLf)
            strUpdate.Append(" 			from ProductSaleInformation" & vbCrLf)
            strUpdate.Append(" 			where ProductSaleInformation.TransactionValidity=0 " & vbCrLf)
            strUpdate.Append(" 			and ProductSaleInformation.SeriesTransId=15" & vbCrLf)
            strUpdate.Append(" 			and isnull(ReferenceNumber,'')<>''" & vbCrLf)
            strUpdate.Append(" 			and (month(ProductSaleInformation.TransactionDate)=month('" & Format(MonthOfStatistics, "MM/dd/yy") & "') " & vbCrLf)
            strUpdate.Append(" 			and year(ProductSaleInformation.TransactionDate)=year('" & Format(MonthOfStatistics, "MM/dd/yy") & "'))" & vbCrLf)
            strUpdate.Append(" 			group by ProductSaleInformation.ProductCode)")
            ActionCommand.CommandText = strUpdate.ToString
            ActionCommand.ExecuteNonQuery()
            strUpdate.Remove(0, strUpdate.Length)

            'Adjustment
            strUpdate.Append(" Update ProductTrans " & vbCrLf)
            ' Series 16 rows. All three columns add the raw sums as stored, whatever their sign.
            strUpdate.Append(" set AdjustmentQuantity=isnull(AdjustmentQuantity,0)+(Select AdjustmentQty from(select ProductSaleInformation.ProductCode," & vbCrLf)
            ' Sums are added with their sign: quantities 5 and -2 add 3 to AdjustmentQuantity.
            ' UpdateOpeningStock later subtracts this total when walking stock back.
            strUpdate.Append(" 			sum(ProductSaleInformation.Quantity) as AdjustmentQty" & vbCrLf)
            strUpdate.Append(" 			from ProductSaleInformation" & vbCrLf)
            strUpdate.Append(" 			where ProductSaleInformation.TransactionValidity=0 	" & vbCrLf)
            strUpdate.Append(" 			and isnull(ProductSaleInformation.isstatisticsupdated,0)=0 " & vbCrLf)
            strUpdate.Append(" 			and ProductSaleInformation.SeriesTransId=16 " & vbCrLf)
            strUpdate.Append(" 			and (month(ProductSaleInformation.TransactionDate)=month('" & Format(MonthOfStatistics, "MM/dd/yy") & "') " & vbCrLf)
            strUpdate.Append(" 			and year(ProductSaleInformation.TransactionDate)=year('" & Format(MonthOfStatistics, "MM/dd/yy") & "'))" & vbCrLf)
            strUpdate.Append(" 			group by ProductSaleInformation.ProductCode)x " & vbCrLf)
            strUpdate.Append(" 			where ProductCode=ProductTrans.ProductCode)," & vbCrLf)

            strUpdate.Append(" AdjustmentValue=isnull(AdjustmentValue,0)+(Select AdjustmentValue from(select ProductSaleInformation.ProductCode," & vbCrLf)
            strUpdate.Append(" 		Sum(ProductSaleInformation.TransactionAmount) as AdjustmentValue" & vbCrLf)
            strUpdate.Append(" 		from ProductSaleInformation" & vbCrLf)
            strUpdate.Append(" 		where ProductSaleInformation.TransactionValidity=0 " & vbCrLf)
            strUpdate.Append(" 		and isnull(ProductSaleInformation.isstatisticsupdated,0)=0 " & vbCrLf)
            strUpdate.Append(" 		and ProductSaleInformation.SeriesTransId=16 " & vbCrLf)
            strUpdate.Append(" 		and (month(ProductSaleInformation.TransactionDate)=month('" & Format(MonthOfStatistics, "MM/dd/yy") & "') " & vbCrLf)
            strUpdate.Append(" 		and year(ProductSaleInformation.TransactionDate)=year('" & Format(MonthOfStatistics, "MM/dd/yy") & "'))" & vbCrLf)
            strUpdate.Append(" 		group by ProductSaleInformation.ProductCode)x " & vbCrLf)
            strUpdate.Append(" 		where ProductCode=ProductTrans.ProductCode)," & vbCrLf)

            strUpdate.Append(" AdjustmentVAT=isnull(AdjustmentVAT,0)+(Select AdjustmentVat From(select ProductSaleInformation.ProductCode," & vbCrLf)
            strUpdate.Append(" 		Sum(ProductSaleInformation.TaxAmount) as AdjustmentVat" & vbCrLf)
            strUpdate.Append(" 		from ProductSaleInformation" & vbCrLf)
            strUpdate.Append(" 		where ProductSaleInformation.TransactionValidity=0 " & vbCrLf)
            strUpdate.Append(" 		and isnull(ProductSaleInformation.isstatisticsupdated,0)=0 " & vbCrLf)
            strUpdate.Append(" 		and ProductSaleInformation.SeriesTransId=16 " & vbCrLf)
            strUpdate.Append(" 		and (month(ProductSaleInformation.TransactionDate)=month('" & Format(MonthOfStatistics, "MM/dd/yy") & "') " & vbCrLf)
            strUpdate.Append(" 		and year(ProductSaleInformation.TransactionDate)=year('" & Format(MonthOfStatistics, "MM/dd/yy") & "'))" & vbCrLf)
            strUpdate.Append(" 		group by ProductSaleInformation.ProductCode)x " & vbCrLf)
            strUpdate.Append(" 		where ProductCode=ProductTrans.ProductCode)" & vbCrLf)


            strUpdate.Append(" where MonthofStatistics='" & Format(MonthOfStatistics, "MM/dd/yy") & "'" & vbCrLf)
            ' The IN list uses the same series 16 filter as the three sums.
            strUpdate.Append(" and ProductCode in (select ProductSaleInformation.ProductCode" & vbCrLf)
            strUpdate.Append(" 		from ProductSaleInformation" & vbCrLf)
            strUpdate.Append(" 		where ProductSaleInformation.TransactionValidity=0 " & vbCrLf)
            strUpdate.Append(" 		and isnull(ProductSaleInformation.isstatisticsupdated,0)=0 " & vbCrLf)
            strUpdate.Append(" 		and ProductSaleInformation.SeriesTransId=16 " & vbCrLf)
            strUpdate.Append(" 		and (month(ProductSaleInformation.TransactionDate)=month('" & Format(MonthOfStatistics, "MM/dd/yy") & "') " & vbCrLf)
            strUpdate.Append(" 		and year(ProductSaleInformation.TransactionDate)=year('" & Format(MonthOfStatistics, "MM/dd/yy") & "'))" & vbCrLf)
            strUpdate.Append(" 		group by ProductSaleInformation.ProductCode)")
            ActionCommand.CommandText = strUpdate.ToString
            ActionCommand.ExecuteNonQuery()
            strUpdate.Remove(0, strUpdate.Length)

            strUpdate.Append(" update ProductTrans " & vbCrLf)
            ' Series 16. As with the other Last* columns, only products with a valid series 16 row
            ' this month get a new value.
            strUpdate.Append(" set LastAdjustmentDate=(Select TransDate from	(select ProductSaleInformation.ProductCode," & vbCrLf)
            strUpdate.Append(" 		max(ProductSaleInformation.TransactionDate) as TransDate" & vbCrLf)
            strUpdate.Append(" 		from ProductSaleInformation" & vbCrLf)
            strUpdate.Append(" 		where ProductSaleInformation.TransactionValidity=0 and" & vbCrLf)
            strUpdate.Append(" 		(month(ProductSaleInformation.TransactionDate)=month('" & Format(MonthOfStatistics, "MM/dd/yy") & "') " & vbCrLf)
            strUpdate.Append(" 		and year(ProductSaleInformation.TransactionDate)=year('" & Format(MonthOfStatistics, "MM/dd/yy") & "'))" & vbCrLf)
            strUpdate.Append(" 		and ProductSaleInformation.SeriesTransId=16" & vbCrLf)
            strUpdate.Append(" 		group by ProductSaleInformation.ProductCode)x" & vbCrLf)
            strUpdate.Append(" 		where ProductCode=ProductTrans.ProductCode)," & vbCrLf)
            ' Highest BNumber among series 16 rows on the latest adjustment date.
            strUpdate.Append(" LastAdjustmentNumber=(Select BillNumber from (select ProductSaleInformation.ProductCode," & vbCrLf)
            strUpdate.Append(" 		 max(ProductSaleInformation.BNumber) as BillNumber," & vbCrLf)
            strUpdate.Append(" 		 PSI1.TransDate as BillDate" & vbCrLf)
            strUpdate.Append(" 		 from ProductSaleInformation inner join " & vbCrLf)
            strUpdate.Append(" 		(select ProductSaleInformation.ProductCode,max(ProductSaleInformation.TransactionDate) as TransDate" & vbCrLf)
            strUpdate.Append(" 		from ProductSaleInformation" & vbCrLf)
            strUpdate.Append(" 		where ProductSaleInformation.TransactionValidity=0 and" & vbCrLf)
            strUpdate.Append(" 		(month(ProductSaleInformation.TransactionDate)=month('" & Format(MonthOfStatistics, "MM/dd/yy") & "') " & vbCrLf)
            ' No line break follows, but the next fragment starts with spaces, so the SQL tokens
            ' stay apart.
            strUpdate.Append(" 		and year(ProductSaleInformation.TransactionDate)=year('" & Format(MonthOfStatistics, "MM/dd/yy") & "'))")
            strUpdate.Append(" 		and ProductSaleInformation.SeriesTransId=16" & vbCrLf)
            strUpdate.Append(" 		group by ProductSaleInformation.ProductCode)PSI1" & vbCrLf)
            strUpdate.Append(" 	        on PSI1.ProductCode=ProductSaleInformation.ProductCode and" & vbCrLf)
            strUpdate.Append(" 	        PSI1.TransDate=ProductSaleInformation.TransactionDate" & vbCrLf)
            strUpdate.Append(" 		group by ProductSaleInformation.ProductCode,PSI1.TransDate)x" & vbCrLf)
            strUpdate.Append(" 	        where ProductCode=ProductTrans.ProductCode)" & vbCrLf)
            strUpdate.Append(" where MonthofStatistics='" & Format(MonthOfStatistics, "MM/dd/yy") & "'" & vbCrLf)
            strUpdate.Append(" and ProductCode in (select ProductSaleInformation.ProductCode" & vbCrLf)
            strUpdate.Append(" 			from ProductSaleInformation" & vbCrLf)
            strUpdate.Append(" 			where ProductSaleInformation.TransactionValidity=0 " & vbCrLf)
            strUpdate.Append(" 			and ProductSaleInformation.SeriesTransId=16" & vbCrLf)
            strUpdate.Append(" 			and (month(ProductSaleInformation.TransactionDate)=month('" & Format(MonthOfStatistics, "MM/dd/yy") & "') " & vbCrLf)
            strUpdate.Append(" 			and year(ProductSaleInformation.TransactionDate)=year('" & Format(MonthOfStatistics, "MM/dd/yy") & "'))" & vbCrLf)
            strUpdate.Append(" 			group by ProductSaleInformation.ProductCode)")
            ActionCommand.CommandText = strUpdate.ToString
            ActionCommand.ExecuteNonQuery()
            strUpdate.Remove(0, strUpdate.Length)
            'transfer issued
            strUpdate.Append(" Update ProductTrans" & vbCrLf)
            ' Series 20 rows add to StockIssued. Only the quantity is tracked, with no value, VAT
            ' or Last* column.
            strUpdate.Append(" set StockIssued=isnull(StockIssued,0)+(Select QtyIssued from(select ProductSaleInformation.ProductCode," & vbCrLf)
            ' Two series 20 rows of 4 and 6 add 10 to StockIssued. UpdateOpeningStock adds
            ' StockIssued back when walking stock to the month start.
            strUpdate.Append(" 		sum(ProductSaleInformation.Quantity) as QtyIssued" & vbCrLf)
            strUpdate.Append(" 		from ProductSaleInformation" & vbCrLf)
            strUpdate.Append(" 		where ProductSaleInformation.TransactionValidity=0 " & vbCrLf)
            strUpdate.Append(" 		and isnull(ProductSaleInformation.isstatisticsupdated,0)=0 " & vbCrLf)
            strUpdate.Append(" 		and ProductSaleInformation.SeriesTransId=20" & vbCrLf)
            strUpdate.Append(" 		and (month(ProductSaleInformation.TransactionDate)=month('" & Format(MonthOfStatistics, "MM/dd/yy") & "') " & vbCrLf)
            strUpdate.Append(" 		and year(ProductSaleInformation.TransactionDate)=year('" & Format(MonthOfStatistics, "MM/dd/yy") & "'))" & vbCrLf)
            strUpdate.Append(" 		group by ProductSaleInformation.ProductCode)x " & vbCrLf)
            strUpdate.Append(" 		where ProductCode=ProductTrans.ProductCode)" & vbCrLf)
            strUpdate.Append(" where MonthofStatistics='" & Format(MonthOfStatistics, "MM/dd/yy") & "'" & vbCrLf)
            ' The IN list matches the series 20 filter of the sum.
            strUpdate.Append(" and ProductCode in(select ProductSaleInformation.ProductCode" & vbCrLf)
            strUpdate.Append(" 		from ProductSaleInformation" & vbCrLf)
            strUpdate.Append(" 		where ProductSaleInformation.TransactionValidity=0 " & vbCrLf)
            strUpdate.Append(" 		and isnull(ProductSaleInformation.isstatisticsupdated,0)=0 " & vbCrLf)
            strUpdate.Append(" 		and ProductSaleInformation.SeriesTransId=20" & vbCrLf)
            strUpdate.Append(" 		and (month(ProductSaleInformation.TransactionDate)=month('" & Format(MonthOfStatistics, "MM/dd/yy") & "') " & vbCrLf)
            strUpdate.Append(" 		and year(ProductSaleInformation.TransactionDate)=year('" & Format(MonthOfStatistics, "MM/dd/yy") & "'))" & vbCrLf)
            strUpdate.Append(" 		group by ProductSaleInformation.ProductCode)")
            ActionCommand.CommandText = strUpdate.ToString
            ActionCommand.ExecuteNonQuery()
            strUpdate.Remove(0, strUpdate.Length)

            'Temp stock
            strUpdate.Append(" Update ProductTrans" & vbCrLf)
            ' Series 17 rows add to TemporaryStock, quantity only. UpdateOpeningStock takes this
            ' column off when walking stock back.
            strUpdate.Append(" set TemporaryStock=isnull(TemporaryStock,0)+(Select TempStock from(select ProductSaleInformation.ProductCode," & vbCrLf)
            ' Two series 17 rows of 3 and 2 add 5 to TemporaryStock.
            strUpdate.Append(" 		sum(ProductSaleInformation.Quantity) as TempStock" & vbCrLf)
            strUpdate.Append(" 		 from ProductSaleInformation" & vbCrLf)
            strUpdate.Append(" 		where ProductSaleInformation.TransactionValidity=0 " & vbCrLf)
            strUpdate.Append(" 		and isnull(ProductSaleInformation.isstatisticsupdated,0)=0 " & vbCrLf)
            strUpdate.Append(" 		and ProductSaleInformation.SeriesTransId=17" & vbCrLf)
            strUpdate.Append(" 		and (month(ProductSaleInformation.TransactionDate)=month('" & Format(MonthOfStatistics, "MM/dd/yy") & "') " & vbCrLf)
            strUpdate.Append(" 		and year(ProductSaleInformation.TransactionDate)=year('" & Format(MonthOfStatistics, "MM/dd/yy") & "'))" & vbCrLf)
            strUpdate.Append(" 		group by ProductSaleInformation.ProductCode)x " & vbCrLf)
            strUpdate.Append(" 		where ProductCode=ProductTrans.ProductCode)" & vbCrLf)
            strUpdate.Append(" where MonthofStatistics='" & Format(MonthOfStatistics, "MM/dd/yy") & "'" & vbCrLf)
            strUpdate.Append(" and ProductCode in (select ProductSaleInformation.ProductCode		" & vbCrLf)
            ' No line break follows here either, but the next fragment begins with spaces.
            strUpdate.Append(" 		 from ProductSaleInformation")
            strUpdate.Append(" 		where ProductSaleInformation.TransactionValidity=0" & vbCrLf)
            strUpdate.Append(" 		and isnull(ProductSaleInformation.isstatisticsupdated,0)=0 " & vbCrLf)
            strUpdate.Append(" 		and ProductSaleInformation.SeriesTransId=17" & vbCrLf)
            strUpdate.Append(" 		and (month(ProductSaleInformation.TransactionDate)=month('" & Format(MonthOfStatistics, "MM/dd/yy") & "') " & vbCrLf)
            strUpdate.Append(" 		and year(ProductSaleInformation.TransactionDate)=year('" & Format(MonthOfStatistics, "MM/dd/yy") & "'))" & vbCrLf)
            strUpdate.Append(" 		group by ProductSaleInformation.ProductCode)")
            ActionCommand.CommandText = strUpdate.ToString
            ActionCommand.ExecuteNonQuery()
            strUpdate.Remove(0, strUpdate.Length)
            'transferout
            strUpdate.Append(" Update ProductTrans" & vbCrLf)
            ' Series 11 rows add to the TransferOut columns.
            strUpdate.Append(" set TransferOutQuantity=isnull(TransferOutQuantity,0)+(Select TrfOutQty from(select ProductSaleInformation.ProductCode," & vbCrLf)
            ' Rows of 8 and 4 add 12 to TransferOutQuantity. UpdateOpeningStock adds it back at
            ' the month start.
            strUpdate.Append(" 			sum(ProductSaleInformation.Quantity) as TrfOutQty" & vbCrLf)
            strUpdate.Append(" 			from ProductSaleInformation" & vbCrLf)
            strUpdate.Append(" 			where ProductSaleInformation.TransactionValidity=0 " & vbCrLf)
            strUpdate.Append(" 			and isnull(ProductSaleInformation.isstatisticsupdated,0)=0 " & vbCrLf)
            strUpdate.Append(" 			and ProductSaleInformation.SeriesTransId=11" & vbCrLf)
            strUpdate.Append(" 			and (month(ProductSaleInformation.TransactionDate)=month('" & Format(MonthOfStatistics, "MM/dd/yy") & "') " & vbCrLf)
            strUpdate.Append(" 			and year(ProductSaleInformation.TransactionDate)=year('" & Format(MonthOfStatistics, "MM/dd/yy") & "'))" & vbCrLf)
            strUpdate.Append(" 			group by ProductSaleInformation.ProductCode)x " & vbCrLf)
            strUpdate.Append(" 			where ProductCode=ProductTrans.ProductCode)," & vbCrLf)
            strUpdate.Append(" TransferOutValue=isnull(TransferOutValue,0)+(Select TrfOutValue from(select ProductSaleInformation.ProductCode," & vbCrLf)
            strUpdate.Append(" 		Sum(ProductSaleInformation.TransactionAmount) as TrfOutValue" & vbCrLf)
            strUpdate.Append(" 		from ProductSaleInformation" & vbCrLf)
            strUpdate.Append(" 		where ProductSaleInformation.TransactionValidity=0 " & vbCrLf)
            strUpdate.Append(" 		and isnull(ProductSaleInformation.isstatisticsupdated,0)=0 " & vbCrLf)
            strUpdate.Append(" 		and ProductSaleInformation.SeriesTransId=11" & vbCrLf)
            strUpdate.Append(" 		and (month(ProductSaleInformation.TransactionDate)=month('" & Format(MonthOfStatistics, "MM/dd/yy") & "') " & vbCrLf)
            strUpdate.Append(" 		and year(ProductSaleInformation.TransactionDate)=year('" & Format(MonthOfStatistics, "MM/dd/yy") & "'))" & vbCrLf)
            strUpdate.Append(" 		group by ProductSaleInformation.ProductCode)x " & vbCrLf)
            strUpdate.Append(" 		where ProductCode=ProductTrans.ProductCode)," & vbCrLf)
            strUpdate.Append(" TransferOutVAT=isnull(TransferOutVAT,0)+(Select TrfOutTax from(select ProductSaleInformation.ProductCode," & vbCrLf)
            strUpdate.Append(" 		Sum(ProductSaleInformation.TaxAmount) as TrfOutTax" & vbCrLf)
            strUpdate.Append(" 		from ProductSaleInformation" & vbCrLf)
            strUpdate.Append(" 		where ProductSaleInformation.TransactionValidity=0 " & vbCrLf)
            strUpdate.Append(" 		and isnull(ProductSaleInformation.isstatisticsupdated,0)=0 " & vbCrLf)
            strUpdate.Append(" 		and ProductSaleInformation.SeriesTransId=11" & vbCrLf)
            strUpdate.Append(" 		and (month(ProductSaleInformation.TransactionDate)=month('" & Format(MonthOfStatistics, "MM/dd/yy") & "') " & vbCrLf)
            strUpdate.Append(" 		and year(ProductSaleInformation.TransactionDate)=year('" & Format(MonthOfStatistics, "MM/dd/yy") & "'))" & vbCrLf)
            strUpdate.Append(" 		group by ProductSaleInformation.ProductCode)x " & vbCrLf)
            strUpdate.Append(" 		where ProductCode=ProductTrans.ProductCode)" & vbCrLf)

            strUpdate.Append(" where MonthofStatistics='" & Format(MonthOfStatistics, "MM/dd/yy") & "'" & vbCrLf)
            ' The IN list matches the series 11 filter of the three sums.
            strUpdate.Append(" and ProductCode in (select ProductSaleInformation.ProductCode" & vbCrLf)
            strUpdate.Append(" 		from ProductSaleInformation" & vbCrLf)
            strUpdate.Append(" 		where ProductSaleInformation.TransactionValidity=0 " & vbCrLf)
            strUpdate.Append(" 		and isnull(ProductSaleInformation.isstatisticsupdated,0)=0 " & vbCrLf)
            strUpdate.Append(" 		and ProductSaleInformation.SeriesTransId=11" & vbCrLf)
            strUpdate.Append(" 		and (month(ProductSaleInformation.TransactionDate)=month('" & Format(MonthOfStatistics, "MM/dd/yy") & "') " & vbCrLf)
            strUpdate.Append(" 		and year(ProductSaleInformation.TransactionDate)=year('" & Format(MonthOfStatistics, "MM/dd/yy") & "'))" & vbCrLf)
            strUpdate.Append(" 		group by ProductSaleInformation.ProductCode)")
            ActionCommand.CommandText = strUpdate.ToString
            ActionCommand.ExecuteNonQuery()
            strUpdate.Remove(0, strUpdate.Length)

            strUpdate.Append(" update ProductTrans " & vbCrLf)
            ' Latest date and highest number among the month's valid series 11 rows.
            strUpdate.Append(" set LastTransferOutDate=(Select TransDate from	(select ProductSaleInformation.ProductCode," & vbCrLf)
            strUpdate.Append(" 		max(ProductSaleInformation.TransactionDate) as TransDate" & vbCrLf)
            strUpdate.Append(" 		from ProductSaleInformation" & vbCrLf)
            strUpdate.Append(" 		where ProductSaleInformation.TransactionValidity=0 and" & vbCrLf)
            strUpdate.Append(" 		(month(ProductSaleInformation.TransactionDate)=month('" & Format(MonthOfStatistics, "MM/dd/yy") & "') " & vbCrLf)
            strUpdate.Append(" 		and year(ProductSaleInformation.TransactionDate)=year('" & Format(MonthOfStatistics, "MM/dd/yy") & "'))" & vbCrLf)
            strUpdate.Append(" 		and ProductSaleInformation.SeriesTransId=11" & vbCrLf)
            strUpdate.Append(" 		group by ProductSaleInformation.ProductCode)x" & vbCrLf)
            strUpdate.Append(" 		where ProductCode=ProductTrans.ProductCode)," & vbCrLf)
            ' Highest BNumber among series 11 rows on the latest transfer-out date.
            strUpdate.Append(" LastTransferOutNumber=(Select BillNumber from (select ProductSaleInformation.ProductCode," & vbCrLf)
            strUpdate.Append(" 		 max(ProductSaleInformation.BNumber) as BillNumber," & vbCrLf)
            strUpdate.Append(" 		 PSI1.TransDate as BillDate" & vbCrLf)
            strUpdate.Append(" 		 from ProductSaleInformation inner join " & vbCrLf)
            strUpdate.Append(" 		(select ProductSaleInformation.ProductCode,max(ProductSaleInformation.TransactionDate) as TransDate" & vbCrLf)
            strUpdate.Append(" 		from ProductSaleInformation" & vbCrLf)
            strUpdate.Append(" 		where ProductSaleInformation.TransactionValidity=0 and" & vbCrLf)
            strUpdate.Append(" 		(month(ProductSaleInformation.TransactionDate)=month('" & Format(MonthOfStatistics, "MM/dd/yy") & "') " & vbCrLf)
            strUpdate.Append(" 		and year(ProductSaleInformation.TransactionDate)=year('" & Format(MonthOfStatistics, "MM/dd/yy") & "'))" & vbCrLf)
            strUpdate.Append(" 		and ProductSaleInformation.SeriesTransId=11" & vbCrLf)
            strUpdate.Append(" 		group by ProductSaleInformation.ProductCode)PSI1" & vbCrLf)
            strUpdate.Append(" 	        on PSI1.ProductCode=ProductSaleInformation.ProductCode and" & vbCrLf)
            strUpdate.Append(" 	        PSI1.TransDate=ProductSaleInformation.TransactionDate" & vbCrLf)
            strUpdate.Append(" 		group by ProductSaleInformation.ProductCode,PSI1.TransDate)x" & vbCrLf)
            strUpdate.Append(" 	        where ProductCode=ProductTrans.ProductCode)" & vbCrLf)
            strUpdate.Append(" where MonthofStatistics='" & Format(MonthOfStatistics, "MM/dd/yy") & "'" & vbCrLf)
            strUpdate.Append(" and ProductCode in (select ProductSaleInformation.ProductCode" & vbCrLf)
            strUpdate.Append(" 			from ProductSaleInformation" & vbCrLf)
            strUpdate.Append(" 			where ProductSaleInformation.TransactionValidity=0 " & vbCrLf)
            strUpdate.Append(" 			and ProductSaleInformation.SeriesTransId=11" & vbCrLf)
            strUpdate.Append(" 			and (month(ProductSaleInformation.TransactionDate)=month('" & Format(MonthOfStatistics, "MM/dd/yy") & "') " & vbCrLf)
            strUpdate.Append(" 			and year(ProductSaleInformation.TransactionDate)=year('" & Format(MonthOfStatistics, "MM/dd/yy") & "'))" & vbCrLf)
            strUpdate.Append(" 			group by ProductSaleInformation.ProductCode)")
            ActionCommand.CommandText = strUpdate.ToString
            ActionCommand.ExecuteNonQuery()
            strUpdate.Remove(0, strUpdate.Length)

            strUpdate.Append(" update ProductTrans" & vbCrLf)
            ' Quantity here is StockReceived scaled by PurchaseUnit, while PurchaseQuantity
            ' further down adds StockReceived as is. Five received with PurchaseUnit 10 add 50
            ' here and 5 there.
            strUpdate.Append(" set PurchaseQuantityWithoutReturn=isnull(PurchaseQuantityWithoutReturn,0)+(select QtyPurcWOReturn from(select PurchaseTrans.ProductCode," & vbCrLf)
            strUpdate.Append(" 				sum(PurchaseTrans.StockReceived*PurchaseTrans.PurchaseUnit) as QtyPurcWOReturn" & vbCrLf)
            strUpdate.Append(" 				from PurchaseTrans" & vbCrLf)
            strUpdate.Append(" 				where PurchaseTrans.TransactionValidity=0" & vbCrLf)
            strUpdate.Append(" 				and isnull(PurchaseTrans.isstatisticsupdated,0)=0 " & vbCrLf)
            ' Of the three sums, only the quantity requires Invstatus 'R', with NULL counting as
            ' blank. The value and VAT sums and the IN list do not test it.
            strUpdate.Append(" 				and isnull(PurchaseTrans.Invstatus,'')='R' " & vbCrLf)
            strUpdate.Append(" 				and PurchaseTrans.SeriesTransid=3" & vbCrLf)
            ' Purchase rows are placed by GRNDate, and any day of the month counts.
            strUpdate.Append(" 				and (month(PurchaseTrans.GRNDate)=month('" & Format(MonthOfStatistics, "MM/dd/yy") & "') " & vbCrLf)
            strUpdate.Append(" 				and year(PurchaseTrans.GRNDate)=year('" & Format(MonthOfStatistics, "MM/dd/yy") & "'))" & vbCrLf)
            strUpdate.Append(" 				group by PurchaseTrans.ProductCode)x " & vbCrLf)
            strUpdate.Append(" 				where ProductCode=ProductTrans.ProductCode)," & vbCrLf)

            strUpdate.Append(" PurchaseValueWithoutReturn=isnull(PurchaseValueWithoutReturn,0)+(Select PurcValueWOReturn from(select PurchaseTrans.ProductCode," & vbCrLf)
            ' TotalAmount is summed without any unit scaling.
            strUpdate.Append(" 			sum(TotalAmount) as PurcValueWOReturn" & vbCrLf)
            strUpdate.Append(" 			from PurchaseTrans" & vbCrLf)
            strUpdate.Append(" 			where PurchaseTrans.TransactionValidity=0" & vbCrLf)
            strUpdate.Append(" 			and isnull(PurchaseTrans.isstatisticsupdated,0)=0 " & vbCrLf)
            strUpdate.Append(" 			and PurchaseTrans.SeriesTransid=3" & vbCrLf)
            strUpdate.Append(" 			and (month(PurchaseTrans.GRNDate)=month('" & Format(MonthOfStatistics, "MM/dd/yy") & "') " & vbCrLf)
            strUpdate.Append(" 			and year(PurchaseTrans.GRNDate)=year('" & Format(MonthOfStatistics, "MM/dd/yy") & "'))" & vbCrLf)
            strUpdate.Append(" 			group by PurchaseTrans.ProductCode)x " & vbCrLf)
            strUpdate.Append(" 			where ProductCode=ProductTrans.ProductCode)," & vbCrLf)

            strUpdate.Append(" PurchaseVATWithoutReturn=isnull(PurchaseVATWithoutReturn,0)+(Select PurcTaxAmtWOReturn from(select PurchaseTrans.ProductCode," & vbCrLf)
            strUpdate.Append(" 			sum(TotalTax) as PurcTaxAmtWOReturn" & vbCrLf)
            strUpdate.Append(" 			from PurchaseTrans" & vbCrLf)
            strUpdate.Append(" 			where PurchaseTrans.TransactionValidity=0" & vbCrLf)
            strUpdate.Append(" 			and isnull(PurchaseTrans.isstatisticsupdated,0)=0 " & vbCrLf)
            strUpdate.Append(" 			and PurchaseTrans.SeriesTransid=3" & vbCrLf)
            strUpdate.Append(" 			and (month(PurchaseTrans.GRNDate)=month('" & Format(MonthOfStatistics, "MM/dd/yy") & "') " & vbCrLf)
            strUpdate.Append(" 			and year(PurchaseTrans.GRNDate)=year('" & Format(MonthOfStatistics, "MM/dd/yy") & "'))" & vbCrLf)
            strUpdate.Append(" 			group by PurchaseTrans.ProductCode)x " & vbCrLf)
            strUpdate.Append(" 			where ProductCode=ProductTrans.ProductCode)" & vbCrLf)

            strUpdate.Append(" where MonthofStatistics='" & Format(MonthOfStatistics, "MM/dd/yy") & "'" & vbCrLf)
            ' The IN list matches the series 3 filter without the Invstatus test.
            strUpdate.Append(" and ProductCode in (select PurchaseTrans.ProductCode" & vbCrLf)
            strUpdate.Append(" 			from PurchaseTrans" & vbCrLf)
            strUpdate.Append(" 			where PurchaseTrans.TransactionValidity=0" & vbCrLf)
            strUpdate.Append(" 			and isnull(PurchaseTrans.isstatisticsupdated,0)=0 " & vbCrLf)
            strUpdate.Append(" 			and PurchaseTrans.SeriesTransid=3" & vbCrLf)
            strUpdate.Append(" 			and (month(PurchaseTrans.GRNDate)=month('" & Format(MonthOfStatistics, "MM/dd/yy") & "') " & vbCrLf)
            strUpdate.Append(" 			and year(PurchaseTrans.GRNDate)=year('" & Format(MonthOfStatistics, "MM/dd/yy") & "'))" & vbCrLf)
            strUpdate.Append(" 			group by PurchaseTrans.ProductCode)")
            ActionCommand.CommandText = strUpdate.ToString
            ActionCommand.ExecuteNonQuery()
            strUpdate.Remove(0, strUpdate.Length)

            strUpdate.Append(" update ProductTrans " & vbCrLf)
            ' Purchase Last* columns use GRNDate and GRNNumber of series 3 rows.
            strUpdate.Append(" set LastGRNDate=(Select GRNDate from (select PurchaseTrans.ProductCode," & vbCrLf)
            strUpdate.Append(" 		max(PurchaseTrans.GRNDate) as GRNDate" & vbCrLf)
            strUpdate.Append(" 		from PurchaseTrans" & vbCrLf)
            strUpdate.Append(" 		where PurchaseTrans.TransactionValidity=0 and" & vbCrLf)
            strUpdate.Append(" 		(month(PurchaseTrans.GRNDate)=month('" & Format(MonthOfStatistics, "MM/dd/yy") & "') " & vbCrLf)
            strUpdate.Append(" 		and year(PurchaseTrans.GRNDate)=year('" & Format(MonthOfStatistics, "MM/dd/yy") & "'))" & vbCrLf)
            strUpdate.Append(" 		and PurchaseTrans.SeriesTransId=3" & vbCrLf)
            strUpdate.Append(" 		group by PurchaseTrans.ProductCode)x" & vbCrLf)
            strUpdate.Append(" 		where ProductCode=ProductTrans.ProductCode)," & vbCrLf)
            strUpdate.Append(" LastGRNNumber=(Select GRNNumber from (select PurchaseTrans.ProductCode," & vbCrLf)
            ' Highest GRNNumber among series 3 rows on the latest GRNDate.
            strUpdate.Append(" 		 max(PurchaseTrans.GRNNumber) as GRNNumber," & vbCrLf)
            strUpdate.Append(" 		 PSI1.GRNDate " & vbCrLf)
            strUpdate.Append(" 		 from PurchaseTrans inner join " & vbCrLf)
            strUpdate.Append(" 		(select PurchaseTrans.ProductCode,max(PurchaseTrans.GRNDate) as GRNDate" & vbCrLf)
            strUpdate.Append(" 		from PurchaseTrans" & vbCrLf)
            strUpdate.Append(" 		where PurchaseTrans.TransactionValidity=0 and" & vbCrLf)
            strUpdate.Append(" 		(month(PurchaseTrans.GRNDate)=month('" & Format(MonthOfStatistics, "MM/dd/yy") & "') " & vbCrLf)
            strUpdate.Append(" 		and year(PurchaseTrans.GRNDate)=year('" & Format(MonthOfStatistics, "MM/dd/yy") & "'))" & vbCrLf)
            strUpdate.Append(" 		and PurchaseTrans.SeriesTransId=3" & vbCrLf)
            strUpdate.Append(" 		group by PurchaseTrans.ProductCode)PSI1" & vbCrLf)
            strUpdate.Append(" 	        on PSI1.ProductCode=PurchaseTrans.ProductCode and" & vbCrLf)
            strUpdate.Append(" 	        PSI1.GRNDate=PurchaseTrans.GRNDate" & vbCrLf)
            strUpdate.Append(" 		group by PurchaseTrans.ProductCode,PSI1.GRNDate)x" & vbCrLf)
            strUpdate.Append(" 	        where ProductCode=ProductTrans.ProductCode)" & vbCrLf)
            strUpdate.Append(" where MonthofStatistics='" & Format(MonthOfStatistics, "MM/dd/yy") & "'" & vbCrLf)
            strUpdate.Append(" and ProductCode in (select PurchaseTrans.ProductCode" & vbCrLf)
            strUpdate.Append(" 			from PurchaseTrans" & vbCrLf)
            strUpdate.Append(" 			where PurchaseTrans.TransactionValidity=0 " & vbCrLf)
            strUpdate.Append(" 			and PurchaseTrans.SeriesTransId=3" & vbCrLf)
            strUpdate.Append(" 			and (month(PurchaseTrans.GRNDate)=month('" & Format(MonthOfStatistics, "MM/dd/yy") & "') " & vbCrLf)
            strUpdate.Append(" 			and year(PurchaseTrans.GRNDate)=year('" & Format(MonthOfStatistics, "MM/dd/yy") & "'))" & vbCrLf)
            strUpdate.Append(" 			group by PurchaseTrans.ProductCode)")
            ActionCommand.CommandText = strUpdate.ToString
            ActionCommand.ExecuteNonQuery()
            strUpdate.Remove(0, strUpdate.Length)
            'Purchase Return
            strUpdate.Append(" Update ProductTrans " & vbCrLf)
            ' Series 4 rows, dated by GRNDate like purchases.
            strUpdate.Append(" set PurchaseReturnQuantity=isnull(PurchaseReturnQuantity,0)+(Select QtyPurcReturn From(select PurchaseTrans.ProductCode," & vbCrLf)
            ' Return quantities are summed as stored, without PurchaseUnit scaling.
            strUpdate.Append(" 			Sum(PurchaseTrans.StockReceived) as QtyPurcReturn" & vbCrLf)
            strUpdate.Append(" 			from PurchaseTrans" & vbCrLf)
            strUpdate.Append(" 			where PurchaseTrans.TransactionValidity=0" & vbCrLf)
            strUpdate.Append(" 			and isnull(PurchaseTrans.isstatisticsupdated,0)=0 " & vbCrLf)
            strUpdate.Append(" 			and PurchaseTrans.SeriesTransid=4" & vbCrLf)
            strUpdate.Append(" 			and (month(PurchaseTrans.GRNDate)=month('" & Format(MonthOfStatistics, "MM/dd/yy") & "') " & vbCrLf)
            strUpdate.Append(" 			and year(PurchaseTrans.GRNDate)=year('" & Format(MonthOfStatistics, "MM/dd/yy") & "'))" & vbCrLf)
            strUpdate.Append(" 			group by PurchaseTrans.ProductCode)x " & vbCrLf)
            strUpdate.Append(" 			where ProductCode=ProductTrans.ProductCode)," & vbCrLf)

            strUpdate.Append(" PurchaseReturnValue=isnull(PurchaseReturnValue,0)+(Select PurcValueReturn From(select PurchaseTrans.ProductCode," & vbCrLf)
            strUpdate.Append(" 		 sum(TotalAmount) as PurcValueReturn" & vbCrLf)
            strUpdate.Append(" 		from PurchaseTrans" & vbCrLf)
            strUpdate.Append(" 		where PurchaseTrans.TransactionValidity=0" & vbCrLf)
            strUpdate.Append(" 		and isnull(PurchaseTrans.isstatisticsupdated,0)=0 " & vbCrLf)
            strUpdate.Append(" 		and PurchaseTrans.SeriesTransid=4" & vbCrLf)
            strUpdate.Append(" 		and (month(PurchaseTrans.GRNDate)=month('" & Format(MonthOfStatistics, "MM/dd/yy") & "') " & vbCrLf)
            strUpdate.Append(" 		and year(PurchaseTrans.GRNDate)=year('" & Format(MonthOfStatistics, "MM/dd/yy") & "'))" & vbCrLf)
            strUpdate.Append(" 		group by PurchaseTrans.ProductCode)x " & vbCrLf)
            strUpdate.Append(" 		where ProductCode=ProductTrans.ProductCode)," & vbCrLf)

            strUpdate.Append(" PurchaseReturnVAT=isnull(PurchaseReturnVAT,0)+(Select PurcTaxAmtReturn From(select PurchaseTrans.ProductCode," & vbCrLf)
            strUpdate.Append(" 		sum(TotalTax) as PurcTaxAmtReturn" & vbCrLf)
            strUpdate.Append(" 		from PurchaseTrans" & vbCrLf)
            strUpdate.Append(" 		where PurchaseTrans.TransactionValidity=0" & vbCrLf)
            strUpdate.Append(" 		and isnull(PurchaseTrans.isstatisticsupdated,0)=0 " & vbCrLf)
            strUpdate.Append(" 		and PurchaseTrans.SeriesTransid=4" & vbCrLf)
            strUpdate.Append(" 		and (month(PurchaseTrans.GRNDate)=month('" & Format(MonthOfStatistics, "MM/dd/yy") & "') " & vbCrLf)
            strUpdate.Append(" 		and year(PurchaseTrans.GRNDate)=year('" & Format(MonthOfStatistics, "MM/dd/yy") & "'))" & vbCrLf)
            strUpdate.Append(" 		group by PurchaseTrans.ProductCode)x " & vbCrLf)
            strUpdate.Append(" 		where ProductCode=ProductTrans.ProductCode)" & vbCrLf)
            strUpdate.Append(" where MonthofStatistics='" & Format(MonthOfStatistics, "MM/dd/yy") & "'" & vbCrLf)
            ' The IN list matches the series 4 filter of the three sums.
            strUpdate.Append(" and ProductCode in (select PurchaseTrans.ProductCode" & vbCrLf)
            strUpdate.Append(" 		from PurchaseTrans" & vbCrLf)
            strUpdate.Append(" 		where PurchaseTrans.TransactionValidity=0" & vbCrLf)
            strUpdate.Append(" 		and isnull(PurchaseTrans.isstatisticsupdated,0)=0 " & vbCrLf)
            strUpdate.Append(" 		and PurchaseTrans.SeriesTransid=4" & vbCrLf)
            strUpdate.Append(" 		and (month(PurchaseTrans.GRNDate)=month('" & Format(MonthOfStatistics, "MM/dd/yy") & "') " & vbCrLf)
            strUpdate.Append(" 		and year(PurchaseTrans.GRNDate)=year('" & Format(MonthOfStatistics, "MM/dd/yy") & "'))" & vbCrLf)
            strUpdate.Append(" 		group by PurchaseTrans.ProductCode)")
            ActionCommand.CommandText = strUpdate.ToString
            ActionCommand.ExecuteNonQuery()
            strUpdate.Remove(0, strUpdate.Length)

            strUpdate.Append(" update ProductTrans " & vbCrLf)
            ' The same date and number rule applies to series 4 rows.
            strUpdate.Append(" set LastPurchaseReturnDate=(Select GRNDate from (select PurchaseTrans.ProductCode," & vbCrLf)
            strUpdate.Append(" 		max(PurchaseTrans.GRNDate) as GRNDate" & vbCrLf)
            strUpdate.Append(" 		from PurchaseTrans" & vbCrLf)
            strUpdate.Append(" 		where PurchaseTrans.TransactionValidity=0 and" & vbCrLf)
            strUpdate.Append(" 		(month(PurchaseTrans.GRNDate)=month('" & Format(MonthOfStatistics, "MM/dd/yy") & "') " & vbCrLf)
            strUpdate.Append(" 		and year(PurchaseTrans.GRNDate)=year('" & Format(MonthOfStatistics, "MM/dd/yy") & "'))" & vbCrLf)
            strUpdate.Append(" 		and PurchaseTrans.SeriesTransId=4" & vbCrLf)
            strUpdate.Append(" 		group by PurchaseTrans.ProductCode)x" & vbCrLf)
            strUpdate.Append(" 		where ProductCode=ProductTrans.ProductCode)," & vbCrLf)
            strUpdate.Append(" LastPurchaseReturnNumber=(Select GRNNumber from (select PurchaseTrans.ProductCode," & vbCrLf)
            strUpdate.Append(" 		 max(PurchaseTrans.GRNNumber) as GRNNumber," & vbCrLf)
            strUpdate.Append(" 		 PSI1.GRNDate " & vbCrLf)
            strUpdate.Append(" 		 from PurchaseTrans inner join " & vbCrLf)
            strUpdate.Append(" 		(select PurchaseTrans.ProductCode,max(PurchaseTrans.GRNDate) as GRNDate" & vbCrLf)
            strUpdate.Append(" 		from PurchaseTrans" & vbCrLf)
            strUpdate.Append(" 		where PurchaseTrans.TransactionValidity=0 and" & vbCrLf)
            strUpdate.Append(" 		(month(PurchaseTrans.GRNDate)=month('" & Format(MonthOfStatistics, "MM/dd/yy") & "') " & vbCrLf)
            strUpdate.Append(" 		and year(PurchaseTrans.GRNDate)=year('" & Format(MonthOfStatistics, "MM/dd/yy") & "'))" & vbCrLf)
            strUpdate.Append(" 		and PurchaseTrans.SeriesTransId=4" & vbCrLf)
            strUpdate.Append(" 		group by PurchaseTrans.ProductCode)PSI1" & vbCrLf)
            strUpdate.Append(" 	        on PSI1.ProductCode=PurchaseTrans.ProductCode and" & vbCrLf)
            strUpdate.Append(" 	        PSI1.GRNDate=PurchaseTrans.GRNDate" & vbCrLf)
            strUpdate.Append(" 		group by PurchaseTrans.ProductCode,PSI1.GRNDate)x" & vbCrLf)
            strUpdate.Append(" 	        where ProductCode=ProductTrans.ProductCode)" & vbCrLf)
            strUpdate.Append(" where MonthofStatistics='" & Format(MonthOfStatistics, "MM/dd/yy") & "'" & vbCrLf)
            strUpdate.Append(" and ProductCode in (select PurchaseTrans.ProductCode" & vbCrLf)
            strUpdate.Append(" 			from PurchaseTrans" & vbCrLf)
            strUpdate.Append(" 			where PurchaseTrans.TransactionValidity=0 " & vbCrLf)
            strUpdate.Append(" 			and PurchaseTrans.SeriesTransId=4" & vbCrLf)
            strUpdate.Append(" 			and (month(PurchaseTrans.GRNDate)=month('" & Format(MonthOfStatistics, "MM/dd/yy") & "') " & vbCrLf)
            strUpdate.Append(" 			and year(PurchaseTrans.GRNDate)=year('" & Format(MonthOfStatistics, "MM/dd/yy") & "'))" & vbCrLf)
            strUpdate.Append(" 			group by PurchaseTrans.ProductCode)")
            ActionCommand.CommandText = strUpdate.ToString
            ActionCommand.ExecuteNonQuery()
            strUpdate.Remove(0, strUpdate.Length)

            'Purchase
            strUpdate.Append(" update ProductTrans" & vbCrLf)
            ' PurchaseQuantity, PurchaseValue and PurchaseVAT take series 3 and 4 together. Series
            ' 4 rows are counted both here and in the PurchaseReturn columns above.
            strUpdate.Append(" set PurchaseQuantity=isnull(PurchaseQuantity,0)+(select QtyPurc From(select PurchaseTrans.ProductCode," & vbCrLf)
            ' Series 3 quantity 20 and series 4 quantity 5 add 25 to PurchaseQuantity and 5 to
            ' PurchaseReturnQuantity. UpdateOpeningStock subtracts PurchaseQuantity when walking
            ' stock back.
            strUpdate.Append(" 		sum(PurchaseTrans.StockReceived) as QtyPurc" & vbCrLf)
            strUpdate.Append(" 		from PurchaseTrans" & vbCrLf)
            strUpdate.Append(" 		where PurchaseTrans.TransactionValidity=0" & vbCrLf)
            strUpdate.Append(" 		and isnull(PurchaseTrans.isstatisticsupdated,0)=0 " & vbCrLf)
            strUpdate.Append(" 		and (PurchaseTrans.SeriesTransid=3 or PurchaseTrans.SeriesTransid=4)" & vbCrLf)
            strUpdate.Append(" 		and (month(PurchaseTrans.GRNDate)=month('" & Format(MonthOfStatistics, "MM/dd/yy") & "') " & vbCrLf)
            strUpdate.Append(" 		and year(PurchaseTrans.GRNDate)=year('" & Format(MonthOfStatistics, "MM/dd/yy") & "'))" & vbCrLf)
            strUpdate.Append(" 		group by PurchaseTrans.ProductCode)x " & vbCrLf)
            strUpdate.Append(" 		where ProductCode=ProductTrans.ProductCode)," & vbCrLf)

            strUpdate.Append(" PurchaseValue=isnull(PurchaseValue,0)+(select PurcValue From(select PurchaseTrans.ProductCode," & vbCrLf)
            strUpdate.Append(" 		sum(TotalAmount) as PurcValue" & vbCrLf)
            strUpdate.Append(" 		from PurchaseTrans" & vbCrLf)
            strUpdate.Append(" 		where PurchaseTrans.TransactionValidity=0" & vbCrLf)
            strUpdate.Append(" 		and isnull(PurchaseTrans.isstatisticsupdated,0)=0 " & vbCrLf)
            strUpdate.Append(" 		and (PurchaseTrans.SeriesTransid=3 or PurchaseTrans.SeriesTransid=4)" & vbCrLf)
            strUpdate.Append(" 		and (month(PurchaseTrans.GRNDate)=month('" & Format(MonthOfStatistics, "MM/dd/yy") & "') " & vbCrLf)
            strUpdate.Append(" 		and year(PurchaseTrans.GRNDate)=year('" & Format(MonthOfStatistics, "MM/dd/yy") & "'))" & vbCrLf)
            strUpdate.Append(" 		group by PurchaseTrans.ProductCode)x " & vbCrLf)
            strUpdate.Append(" 		where ProductCode=ProductTrans.ProductCode)," & vbCrLf)

            strUpdate.Append(" PurchaseVAT=isnull(PurchaseVAT,0)+(select PurcTaxAmt From(select PurchaseTrans.ProductCode," & vbCrLf)
            strUpdate.Append(" 		sum(TotalTax) as PurcTaxAmt" & vbCrLf)
            strUpdate.Append(" 		from PurchaseTrans" & vbCrLf)
            strUpdate.Append(" 		where PurchaseTrans.TransactionValidity=0" & vbCrLf)
            strUpdate.Append(" 		and isnull(PurchaseTrans.isstatisticsupdated,0)=0 " & vbCrLf)
            strUpdate.Append(" 		and (PurchaseTrans.SeriesTransid=3 or PurchaseTrans.SeriesTransid=4)" & vbCrLf)
            strUpdate.Append(" 		and (month(PurchaseTrans.GRNDate)=month('" & Format(MonthOfStatistics, "MM/dd/yy") & "') " & vbCrLf)
            strUpdate.Append(" 		and year(PurchaseTrans.GRNDate)=year('" & Format(MonthOfStatistics, "MM/dd/yy") & "'))" & vbCrLf)
            strUpdate.Append(" 		group by PurchaseTrans.ProductCode)x " & vbCrLf)
            strUpdate.Append(" 		where ProductCode=ProductTrans.ProductCode)" & vbCrLf)

            strUpdate.Append(" where MonthofStatistics='" & Format(MonthOfStatistics, "MM/dd/yy") & "'" & vbCrLf)
            ' The IN list repeats the series 3 or 4 filter.
            strUpdate.Append(" and ProductCode in (select PurchaseTrans.ProductCode" & vbCrLf)
            strUpdate.Append(" 		from PurchaseTrans" & vbCrLf)
            strUpdate.Append(" 		where PurchaseTrans.TransactionValidity=0" & vbCrLf)
            strUpdate.Append(" 		and isnull(PurchaseTrans.isstatisticsupdated,0)=0 " & vbCrLf)
            strUpdate.Append(" 		and (PurchaseTrans.SeriesTransid=3 or PurchaseTrans.SeriesTransid=4)" & vbCrLf)
            strUpdate.Append(" 		and (month(PurchaseTrans.GRNDate)=month('" & Format(MonthOfStatistics, "MM/dd/yy") & "') " & vbCrLf)
            strUpdate.Append(" 		and year(PurchaseTrans.GRNDate)=year('" & Format(MonthOfStatistics, "MM/dd/yy") & "'))" & vbCrLf)
            strUpdate.Append(" 		group by PurchaseTrans.ProductCode)" & vbCrLf)
            ActionCommand.CommandText = strUpdate.ToString
            ActionCommand.ExecuteNonQuery()
            strUpdate.Remove(0, strUpdate.Length)

            'Transfer in 
            strUpdate.Append(" update ProductTrans" & vbCrLf)
            ' Series 12 rows from PurchaseTrans add to the TransferIn columns.
            strUpdate.Append(" set TransferInQuantity=isnull(TransferInQuantity,0)+(Select TrfInQty From(select PurchaseTrans.ProductCode," & vbCrLf)
            ' Quantities 9 and 6 add 15 to TransferInQuantity. UpdateOpeningStock subtracts it at
            ' the month start.
            strUpdate.Append(" 			sum(PurchaseTrans.StockReceived) as TrfInQty" & vbCrLf)
            strUpdate.Append(" 			from PurchaseTrans" & vbCrLf)
            strUpdate.Append(" 			where PurchaseTrans.TransactionValidity=0" & vbCrLf)
            strUpdate.Append(" 			and isnull(PurchaseTrans.isstatisticsupdated,0)=0 " & vbCrLf)
            strUpdate.Append(" 			and PurchaseTrans.SeriesTransid=12" & vbCrLf)
            strUpdate.Append(" 			and (month(PurchaseTrans.GRNDate)=month('" & Format(MonthOfStatistics, "MM/dd/yy") & "') " & vbCrLf)
            strUpdate.Append(" 			and year(PurchaseTrans.GRNDate)=year('" & Format(MonthOfStatistics, "MM/dd/yy") & "'))" & vbCrLf)
            strUpdate.Append(" 			group by PurchaseTrans.ProductCode)x " & vbCrLf)
            strUpdate.Append(" 		where ProductCode=ProductTrans.ProductCode)," & vbCrLf)

            strUpdate.Append(" TransferInValue=isnull(TransferInValue,0)+(Select TrfInValue From(select PurchaseTrans.ProductCode," & vbCrLf)
            strUpdate.Append(" 		sum(TotalAmount) as TrfInValue" & vbCrLf)
            strUpdate.Append(" 		from PurchaseTrans" & vbCrLf)
            strUpdate.Append(" 		where PurchaseTrans.TransactionValidity=0" & vbCrLf)
            strUpdate.Append(" 		and isnull(PurchaseTrans.isstatisticsupdated,0)=0 " & vbCrLf)
            strUpdate.Append(" 		and PurchaseTrans.SeriesTransid=12" & vbCrLf)
            strUpdate.Append(" 		and (month(PurchaseTrans.GRNDate)=month('" & Format(MonthOfStatistics, "MM/dd/yy") & "') " & vbCrLf)
            strUpdate.Append(" 		and year(PurchaseTrans.GRNDate)=year('" & Format(MonthOfStatistics, "MM/dd/yy") & "'))" & vbCrLf)
            strUpdate.Append(" 		group by PurchaseTrans.ProductCode)x " & vbCrLf)
            strUpdate.Append(" 		where ProductCode=ProductTrans.ProductCode)," & vbCrLf)

            strUpdate.Append(" TransferInVAT=isnull(TransferInVAT,0)+(Select TrfInTax From(select PurchaseTrans.ProductCode," & vbCrLf)
            strUpdate.Append(" 		sum(TotalTax) as TrfInTax" & vbCrLf)
            strUpdate.Append(" 		from PurchaseTrans" & vbCrLf)
            strUpdate.Append(" 		where PurchaseTrans.TransactionValidity=0" & vbCrLf)
            strUpdate.Append(" 		and isnull(PurchaseTrans.isstatisticsupdated,0)=0 " & vbCrLf)
            strUpdate.Append(" 		and PurchaseTrans.SeriesTransid=12" & vbCrLf)
            strUpdate.Append(" 		and (month(PurchaseTrans.GRNDate)=month('" & Format(MonthOfStatistics, "MM/dd/yy") & "') " & vbCrLf)
            strUpdate.Append(" 		and year(PurchaseTrans.GRNDate)=year('" & Format(MonthOfStatistics, "MM/dd/yy") & "'))" & vbCrLf)
            strUpdate.Append(" 		group by PurchaseTrans.ProductCode)x " & vbCrLf)
            strUpdate.Append(" 		where ProductCode=ProductTrans.ProductCode)" & vbCrLf)

            strUpdate.Append(" where MonthofStatistics='" & Format(MonthOfStatistics, "MM/dd/yy") & "'" & vbCrLf)
            ' The IN list matches the series 12 filter.
            strUpdate.Append(" and ProductCode in (select PurchaseTrans.ProductCode" & vbCrLf)
            strUpdate.Append(" 		from PurchaseTrans" & vbCrLf)
            strUpdate.Append(" 		where PurchaseTrans.TransactionValidity=0" & vbCrLf)
            strUpdate.Append(" 		and isnull(PurchaseTrans.isstatisticsupdated,0)=0 " & vbCrLf)
            strUpdate.Append(" 		and PurchaseTrans.SeriesTransid=12" & vbCrLf)
            strUpdate.Append(" 		and (month(PurchaseTrans.GRNDate)=month('" & Format(MonthOfStatistics, "MM/dd/yy") & "') " & vbCrLf)
            strUpdate.Append(" 		and year(PurchaseTrans.GRNDate)=year('" & Format(MonthOfStatistics, "MM/dd/yy") & "'))" & vbCrLf)
            strUpdate.Append(" 		group by PurchaseTrans.ProductCode)")
            ActionCommand.CommandText = strUpdate.ToString
            ActionCommand.ExecuteNonQuery()
            strUpdate.Remove(0, strUpdate.Length)

            strUpdate.Append(" update ProductTrans " & vbCrLf)
            ' Latest GRNDate and highest GRNNumber among the month's valid series 12 rows.
            strUpdate.Append(" set LastTransferInDate=(Select GRNDate from (select PurchaseTrans.ProductCode," & vbCrLf)
            strUpdate.Append(" 		max(PurchaseTrans.GRNDate) as GRNDate" & vbCrLf)
            strUpdate.Append(" 		from PurchaseTrans" & vbCrLf)
            strUpdate.Append(" 		where PurchaseTrans.TransactionValidity=0 and" & vbCrLf)
            strUpdate.Append(" 		(month(PurchaseTrans.GRNDate)=month('" & Format(MonthOfStatistics, "MM/dd/yy") & "') " & vbCrLf)
            strUpdate.Append(" 		and year(PurchaseTrans.GRNDate)=year('" & Format(MonthOfStatistics, "MM/dd/yy") & "'))" & vbCrLf)
            strUpdate.Append(" 		and PurchaseTrans.SeriesTransId=12" & vbCrLf)
            strUpdate.Append(" 		group by PurchaseTrans.ProductCode)x" & vbCrLf)
            strUpdate.Append(" 		where ProductCode=ProductTrans.ProductCode)," & vbCrLf)
            ' Highest GRNNumber among series 12 rows on the latest GRNDate.
            strUpdate.Append(" LastTransferInNumber=(Select GRNNumber from (select PurchaseTrans.ProductCode," & vbCrLf)
            strUpdate.Append(" 		 max(PurchaseTrans.GRNNumber) as GRNNumber," & vbCrLf)
            strUpdate.Append(" 		 PSI1.GRNDate " & vbCrLf)
            strUpdate.Append(" 		 from PurchaseTrans inner join " & vbCrLf)
            strUpdate.Append(" 		(select PurchaseTrans.ProductCode,max(PurchaseTrans.GRNDate) as GRNDate" & vbCrLf)
            strUpdate.Append(" 		from PurchaseTrans" & vbCrLf)
            strUpdate.Append(" 		where PurchaseTrans.TransactionValidity=0 and" & vbCrLf)
            strUpdate.Append(" 		(month(PurchaseTrans.GRNDate)=month('" & Format(MonthOfStatistics, "MM/dd/yy") & "') " & vbCrLf)
            strUpdate.Append(" 		and year(PurchaseTrans.GRNDate)=year('" & Format(MonthOfStatistics, "MM/dd/yy") & "'))" & vbCrLf)
            strUpdate.Append(" 		and PurchaseTrans.SeriesTransId=12" & vbCrLf)
            strUpdate.Append(" 		group by PurchaseTrans.ProductCode)PSI1" & vbCrLf)
            strUpdate.Append(" 	        on PSI1.ProductCode=PurchaseTrans.ProductCode and" & vbCrLf)
            strUpdate.Append(" 	        PSI1.GRNDate=PurchaseTrans.GRNDate" & vbCrLf)
            strUpdate.Append(" 		group by PurchaseTrans.ProductCode,PSI1.GRNDate)x" & vbCrLf)
            strUpdate.Append(" 	        where ProductCode=ProductTrans.ProductCode)" & vbCrLf)
            strUpdate.Append(" where MonthofStatistics='" & Format(MonthOfStatistics, "MM/dd/yy") & "'" & vbCrLf)
            strUpdate.Append(" and ProductCode in (select PurchaseTrans.ProductCode" & vbCrLf)
            strUpdate.Append(" 			from PurchaseTrans" & vbCrLf)
            strUpdate.Append(" 			where PurchaseTrans.TransactionValidity=0 " & vbCrLf)
            strUpdate.Append(" 			and PurchaseTrans.SeriesTransId=12" & vbCrLf)
            strUpdate.Append(" 			and (month(PurchaseTrans.GRNDate)=month('" & Format(MonthOfStatistics, "MM/dd/yy") & "') " & vbCrLf)
            strUpdate.Append(" 			and year(PurchaseTrans.GRNDate)=year('" & Format(MonthOfStatistics, "MM/dd/yy") & "'))" & vbCrLf)
            strUpdate.Append(" 			group by PurchaseTrans.ProductCode)")
            ActionCommand.CommandText = strUpdate.ToString
            ActionCommand.ExecuteNonQuery()
            strUpdate.Remove(0, strUpdate.Length)

            'Dc issued
            strUpdate.Append(" update ProductTrans" & vbCrLf)
            ' DC issued totals come from PendingSupplierDCDetail series 19 rows, dated by DCDate.
            strUpdate.Append(" set DCIssuedQuantity=isnull(DCIssuedQuantity,0)+(Select Qty From(select PendingSupplierDcDetail.ProductCode," & vbCrLf)
            ' Per-product sum of Quantity. UpdateOpeningStock adds DcIssuedQuantity back at the
            ' month start, and MonthEndOpeningStock carries it into the next month.
            strUpdate.Append(" 			sum(PendingSupplierDcDetail.Quantity) as Qty" & vbCrLf)
            strUpdate.Append(" 			from PendingSupplierDCDetail" & vbCrLf)
            strUpdate.Append(" 			where PendingSupplierDCDetail.TransactionValidity=0" & vbCrLf)
            strUpdate.Append(" 			and isnull(PendingSupplierDCDetail.isstatisticsupdated,0)=0 " & vbCrLf)
            strUpdate.Append(" 			and PendingSupplierDCDetail.SeriesTransid=19" & vbCrLf)
            strUpdate.Append(" 			and (month(PendingSupplierDCDetail.DCDate)=month('" & Format(MonthOfStatistics, "MM/dd/yy") & "') " & vbCrLf)
            strUpdate.Append(" 			and year(PendingSupplierDCDetail.DCDate)=year('" & Format(MonthOfStatistics, "MM/dd/yy") & "'))" & vbCrLf)
            strUpdate.Append(" 			group by PendingSupplierDCDetail.ProductCode)x " & vbCrLf)
            strUpdate.Append(" 			where ProductCode=ProductTrans.ProductCode)," & vbCrLf)

            strUpdate.Append(" DCIssuedValue=isnull(DCIssuedValue,0)+(Select Value From(select PendingSupplierDCDetail.ProductCode," & vbCrLf)
            strUpdate.Append(" 		sum(TotalAmount) as Value" & vbCrLf)
            strUpdate.Append(" 		from PendingSupplierDCDetail" & vbCrLf)
            strUpdate.Append(" 		where PendingSupplierDCDetail.TransactionValidity=0" & vbCrLf)
            strUpdate.Append(" 		and isnull(PendingSupplierDCDetail.isstatisticsupdated,0)=0 " & vbCrLf)
            strUpdate.Append(" 		and PendingSupplierDCDetail.SeriesTransid=19" & vbCrLf)
            strUpdate.Append(" 		and (month(PendingSupplierDCDetail.DCDate)=month('" & Format(MonthOfStatistics, "MM/dd/yy") & "') " & vbCrLf)
            strUpdate.Append(" 		and year(PendingSupplierDCDetail.DCDate)=year('" & Format(MonthOfStatistics, "MM/dd/yy") & "'))" & vbCrLf)
            strUpdate.Append(" 		group by PendingSupplierDCDetail.ProductCode)x " & vbCrLf)
            strUpdate.Append(" 		where ProductCode=ProductTrans.ProductCode)," & vbCrLf)

            strUpdate.Append(" DCIssuedVAT=isnull(DCIssuedVAT,0)+(Select Tax From(select PendingSupplierDCDetail.ProductCode," & vbCrLf)
            strUpdate.Append(" 		sum(TotalTax) as Tax" & vbCrLf)
            strUpdate.Append(" 		from PendingSupplierDCDetail" & vbCrLf)
            strUpdate.Append(" 		where PendingSupplierDCDetail.TransactionValidity=0" & vbCrLf)
            strUpdate.Append(" 		and isnull(PendingSupplierDCDetail.isstatisticsupdated,0)=0 " & vbCrLf)
            strUpdate.Append(" 		and PendingSupplierDCDetail.SeriesTransid=19" & vbCrLf)
            strUpdate.Append(" 		and (month(PendingSupplierDCDetail.DCDate)=month('" & Format(MonthOfStatistics, "MM/dd/yy") & "') " & vbCrLf)
            strUpdate.Append(" 		and year(PendingSupplierDCDetail.DCDate)=year('" & Format(MonthOfStatistics, "MM/dd/yy") & "'))" & vbCrLf)
            strUpdate.Append(" 		group by PendingSupplierDCDetail.ProductCode)x " & vbCrLf)
            strUpdate.Append(" 		where ProductCode=ProductTrans.ProductCode)" & vbCrLf)

            strUpdate.Append(" where MonthofStatistics='" & Format(MonthOfStatistics, "MM/dd/yy") & "'" & vbCrLf)
            ' The IN list matches the series 19 filter of the pending DC sums.
            strUpdate.Append(" and ProductCode in (select PendingSupplierDCDetail.ProductCode" & vbCrLf)
            strUpdate.Append(" 		from PendingSupplierDCDetail" & vbCrLf)
            strUpdate.Append(" 		where PendingSupplierDCDetail.TransactionValidity=0" & vbCrLf)
            strUpdate.Append(" 		and isnull(PendingSupplierDCDetail.isstatisticsupdated,0)=0 " & vbCrLf)
            strUpdate.Append(" 		and PendingSupplierDCDetail.SeriesTransid=19" & vbCrLf)
            strUpdate.Append(" 		and (month(PendingSupplierDCDetail.DCDate)=month('" & Format(MonthOfStatistics, "MM/dd/yy") & "') " & vbCrLf)
            strUpdate.Append(" 		and year(PendingSupplierDCDetail.DCDate)=year('" & Format(MonthOfStatistics, "MM/dd/yy") & "'))" & vbCrLf)
            strUpdate.Append(" 		group by PendingSupplierDCDetail.ProductCode)")
            ActionCommand.CommandText = strUpdate.ToString
            ActionCommand.ExecuteNonQuery()
            strUpdate.Remove(0, strUpdate.Length)

            'Dc issued date
            strUpdate.Append(" update ProductTrans " & vbCrLf)
            ' Highest DCNumber on the latest DCDate of the month.
            strUpdate.Append(" set LastDCIssuedDate=(Select DCDate from (select PendingSupplierDCDetail.ProductCode," & vbCrLf)
            strUpdate.Append(" 		max(PendingSupplierDCDetail.DCDate) as DCDate" & vbCrLf)
            strUpdate.Append(" 		from PendingSupplierDCDetail" & vbCrLf)
            strUpdate.Append(" 		where PendingSupplierDCDetail.TransactionValidity=0 and" & vbCrLf)
            strUpdate.Append(" 		(month(PendingSupplierDCDetail.DCDate)=month('" & Format(MonthOfStatistics, "MM/dd/yy") & "') " & vbCrLf)
            strUpdate.Append(" 		and year(PendingSupplierDCDetail.DCDate)=year('" & Format(MonthOfStatistics, "MM/dd/yy") & "'))" & vbCrLf)
            strUpdate.Append(" 		and PendingSupplierDCDetail.SeriesTransId=19" & vbCrLf)
            strUpdate.Append(" 		group by PendingSupplierDCDetail.ProductCode)x" & vbCrLf)
            strUpdate.Append(" 		where ProductCode=ProductTrans.ProductCode)," & vbCrLf)
            ' Highest DCNumber among series 19 rows on the latest DCDate.
            strUpdate.Append(" LastDCIssuedNumber=(Select DCNumber from (select PendingSupplierDCDetail.ProductCode," & vbCrLf)
            strUpdate.Append(" 		 max(PendingSupplierDCDetail.DCNumber) as DCNumber," & vbCrLf)
            strUpdate.Append(" 		 PSI1.DCDate " & vbCrLf)
            strUpdate.Append(" 		 from PendingSupplierDCDetail inner join " & vbCrLf)
            strUpdate.Append(" 		(select PendingSupplierDCDetail.ProductCode,max(PendingSupplierDCDetail.DCDate) as DCDate" & vbCrLf)
            strUpdate.Append(" 		from PendingSupplierDCDetail" & vbCrLf)
            strUpdate.Append(" 		where PendingSupplierDCDetail.TransactionValidity=0 and" & vbCrLf)
            strUpdate.Append(" 		(month(PendingSupplierDCDetail.DCDate)=month('" & Format(MonthOfStatistics, "MM/dd/yy") & "') " & vbCrLf)
            strUpdate.Append(" 		and year(PendingSupplierDCDetail.DCDate)=year('" & Format(MonthOfStatistics, "MM/dd/yy") & "'))" & vbCrLf)
            strUpdate.Append(" 		and PendingSupplierDCDetail.SeriesTransId=19" & vbCrLf)
            strUpdate.Append(" 		group by PendingSupplierDCDetail.ProductCode)PSI1" & vbCrLf)
            strUpdate.Append(" 	        on PSI1.ProductCode=PendingSupplierDCDetail.ProductCode and" & vbCrLf)
            strUpdate.Append(" 	        PSI1.DCDate=PendingSupplierDCDetail.DCDate" & vbCrLf)
            strUpdate.Append(" 		group by PendingSupplierDCDetail.ProductCode,PSI1.DCDate)x" & vbCrLf)
            strUpdate.Append(" 	        where ProductCode=ProductTrans.ProductCode)" & vbCrLf)
            strUpdate.Append(" where MonthofStatistics='" & Format(MonthOfStatistics, "MM/dd/yy") & "'" & vbCrLf)
            strUpdate.Append(" and ProductCode in (select PendingSupplierDCDetail.ProductCode" & vbCrLf)
            strUpdate.Append(" 			from PendingSupplierDCDetail" & vbCrLf)
            strUpdate.Append(" 			where PendingSupplierDCDetail.TransactionValidity=0 " & vbCrLf)
            strUpdate.Append(" 			and PendingSupplierDCDetail.SeriesTransId=19" & vbCrLf)
            strUpdate.Append(" 			and (month(PendingSupplierDCDetail.DCDate)=month('" & Format(MonthOfStatistics, "MM/dd/yy") & "') " & vbCrLf)
            strUpdate.Append(" 			and year(PendingSupplierDCDetail.DCDate)=year('" & Format(MonthOfStatistics, "MM/dd/yy") & "'))" & vbCrLf)
            strUpdate.Append(" 			group by PendingSupplierDCDetail.ProductCode)")
            ActionCommand.CommandText = strUpdate.ToString
            ActionCommand.ExecuteNonQuery()
            strUpdate.Remove(0, strUpdate.Length)

            'DC received
            strUpdate.Append(" update ProductTrans" & vbCrLf)
            ' ProcessedSupplierDCDetail rows are not filtered on TransactionValidity, unlike the
            ' other sources. They are dated by DCDate.
            strUpdate.Append(" set DCReceivedQuantity=isnull(DCReceivedQuantity,0)+(Select Qty From(select ProcessedSupplierDcDetail.ProductCode," & vbCrLf)
            strUpdate.Append(" 			sum(ProcessedSupplierDcDetail.Quantity) as Qty" & vbCrLf)
            strUpdate.Append(" 			from ProcessedSupplierDCDetail" & vbCrLf)
            ' Only the flag, series and DCDate filters apply to these rows.
            strUpdate.Append(" 			where isnull(ProcessedSupplierDCDetail.isstatisticsupdated,0)=0 " & vbCrLf)
            strUpdate.Append(" 			and ProcessedSupplierDCDetail.SeriesTransid=19" & vbCrLf)
            strUpdate.Append(" 			and (month(ProcessedSupplierDCDetail.DCDate)=month('" & Format(MonthOfStatistics, "MM/dd/yy") & "') " & vbCrLf)
            strUpdate.Append(" 			and year(ProcessedSupplierDCDetail.DCDate)=year('" & Format(MonthOfStatistics, "MM/dd/yy") & "'))" & vbCrLf)
            strUpdate.Append(" 			group by ProcessedSupplierDCDetail.ProductCode)x " & vbCrLf)
            strUpdate.Append(" 			where ProductCode=ProductTrans.ProductCode)," & vbCrLf)

            strUpdate.Append(" DCReceivedValue=isnull(DCReceivedValue,0)+(Select Value From(select ProcessedSupplierDCDetail.ProductCode," & vbCrLf)
            strUpdate.Append(" 		sum(TotalAmount) as Value" & vbCrLf)
            strUpdate.Append(" 		from ProcessedSupplierDCDetail" & vbCrLf)
            strUpdate.Append(" 		where isnull(ProcessedSupplierDCDetail.isstatisticsupdated,0)=0 " & vbCrLf)
            strUpdate.Append(" 		and ProcessedSupplierDCDetail.SeriesTransid=19" & vbCrLf)
            strUpdate.Append(" 		and (month(ProcessedSupplierDCDetail.DCDate)=month('" & Format(MonthOfStatistics, "MM/dd/yy") & "') " & vbCrLf)
            strUpdate.Append(" 		and year(ProcessedSupplierDCDetail.DCDate)=year('" & Format(MonthOfStatistics, "MM/dd/yy") & "'))" & vbCrLf)
            strUpdate.Append(" 		group by ProcessedSupplierDCDetail.ProductCode)x " & vbCrLf)
            strUpdate.Append(" 		where ProductCode=ProductTrans.ProductCode)," & vbCrLf)

            strUpdate.Append(" DCReceivedVAT=isnull(DCReceivedVAT,0)+(Select Tax From(select ProcessedSupplierDCDetail.ProductCode," & vbCrLf)
            strUpdate.Append(" 		sum(TotalTax) as Tax" & vbCrLf)
            strUpdate.Append(" 		from ProcessedSupplierDCDetail" & vbCrLf)
            strUpdate.Append(" 		where isnull(ProcessedSupplierDCDetail.isstatisticsupdated,0)=0 " & vbCrLf)
            strUpdate.Append(" 		and ProcessedSupplierDCDetail.SeriesTransid=19" & vbCrLf)
            strUpdate.Append(" 		and (month(ProcessedSupplierDCDetail.DCDate)=month('" & Format(MonthOfStatistics, "MM/dd/yy") & "') " & vbCrLf)
            strUpdate.Append(" 		and year(ProcessedSupplierDCDetail.DCDate)=year('" & Format(MonthOfStatistics, "MM/dd/yy") & "'))" & vbCrLf)
            strUpdate.Append(" 		group by ProcessedSupplierDCDetail.ProductCode)x " & vbCrLf)
            strUpdate.Append(" 		where ProductCode=ProductTrans.ProductCode)" & vbCrLf)

            strUpdate.Append(" where MonthofStatistics='" & Format(MonthOfStatistics, "MM/dd/yy") & "'" & vbCrLf)
            ' The IN list has the same filters as the three sums: unflagged series 19 rows of the
            ' month, with no TransactionValidity test.
            strUpdate.Append(" and ProductCode in (select ProcessedSupplierDCDetail.ProductCode" & vbCrLf)
            strUpdate.Append(" 		from ProcessedSupplierDCDetail" & vbCrLf)
            strUpdate.Append(" 		where isnull(ProcessedSupplierDCDetail.isstatisticsupdated,0)=0 " & vbCrLf)
            strUpdate.Append(" 		and ProcessedSupplierDCDetail.SeriesTransid=19" & vbCrLf)
            strUpdate.Append(" 		and (month(ProcessedSupplierDCDetail.DCDate)=month('" & Format(MonthOfStatistics, "MM/dd/yy") & "') " & vbCrLf)
            strUpdate.Append(" 		and year(ProcessedSupplierDCDetail.DCDate)=year('" & Format(MonthOfStatistics, "MM/dd/yy") & "'))" & vbCrLf)
            strUpdate.Append(" 		group by ProcessedSupplierDCDetail.ProductCode)")
            ActionCommand.CommandText = strUpdate.ToString
            ActionCommand.ExecuteNonQuery()
            strUpdate.Remove(0, strUpdate.Length)

            strUpdate.Append(" update ProductTrans " & vbCrLf)
            ' The last received date and number take every ProcessedSupplierDCDetail series 19 row
            ' of the month, with no validity or isstatisticsupdated filter.
            strUpdate.Append(" set LastDCReceivedDate=(Select DCDate from (select ProcessedSupplierDCDetail.ProductCode," & vbCrLf)
            strUpdate.Append(" 		max(ProcessedSupplierDCDetail.DCDate) as DCDate" & vbCrLf)
            strUpdate.Append(" 		from ProcessedSupplierDCDetail" & vbCrLf)
            strUpdate.Append(" 		where (month(ProcessedSupplierDCDetail.DCDate)=month('" & Format(MonthOfStatistics, "MM/dd/yy") & "') " & vbCrLf)
            strUpdate.Append(" 		and year(ProcessedSupplierDCDetail.DCDate)=year('" & Format(MonthOfStatistics, "MM/dd/yy") & "'))" & vbCrLf)
            strUpdate.Append(" 		and ProcessedSupplierDCDetail.SeriesTransId=19" & vbCrLf)
            strUpdate.Append(" 		group by ProcessedSupplierDCDetail.ProductCode)x" & vbCrLf)
            strUpdate.Append(" 		where ProductCode=ProductTrans.ProductCode)," & vbCrLf)
            ' Highest DCNumber among all series 19 rows on the latest received DCDate.
            strUpdate.Append(" LastDCReceivedNumber=(Select DCNumber from (select ProcessedSupplierDCDetail.ProductCode," & vbCrLf)
            strUpdate.Append(" 		 max(ProcessedSupplierDCDetail.DCNumber) as DCNumber," & vbCrLf)
            strUpdate.Append(" 		 PSI1.DCDate " & vbCrLf)
            strUpdate.Append(" 		 from ProcessedSupplierDCDetail inner join " & vbCrLf)
            strUpdate.Append(" 		(select ProcessedSupplierDCDetail.ProductCode,max(ProcessedSupplierDCDetail.DCDate) as DCDate" & vbCrLf)
            strUpdate.Append(" 		from ProcessedSupplierDCDetail" & vbCrLf)
            strUpdate.Append(" 		where (month(ProcessedSupplierDCDetail.DCDate)=month('" & Format(MonthOfStatistics, "MM/dd/yy") & "') " & vbCrLf)
            strUpdate.Append(" 		and year(ProcessedSupplierDCDetail.DCDate)=year('" & Format(MonthOfStatistics, "MM/dd/yy") & "'))" & vbCrLf)
            strUpdate.Append(" 		and ProcessedSupplierDCDetail.SeriesTransId=19" & vbCrLf)
            strUpdate.Append(" 		group by ProcessedSupplierDCDetail.ProductCode)PSI1" & vbCrLf)
            strUpdate.Append(" 	        on PSI1.ProductCode=ProcessedSupplierDCDetail.ProductCode and" & vbCrLf)
            strUpdate.Append(" 	        PSI1.DCDate=ProcessedSupplierDCDetail.DCDate" & vbCrLf)
            strUpdate.Append(" 		group by ProcessedSupplierDCDetail.ProductCode,PSI1.DCDate)x" & vbCrLf)
            strUpdate.Append(" 	        where ProductCode=ProductTrans.ProductCode)" & vbCrLf)
            strUpdate.Append(" where MonthofStatistics='" & Format(MonthOfStatistics, "MM/dd/yy") & "'" & vbCrLf)
            strUpdate.Append(" and ProductCode in (select ProcessedSupplierDCDetail.ProductCode" & vbCrLf)
            strUpdate.Append(" 			from ProcessedSupplierDCDetail" & vbCrLf)
            strUpdate.Append(" 			where ProcessedSupplierDCDetail.SeriesTransId=19" & vbCrLf)
            strUpdate.Append(" 			and (month(ProcessedSupplierDCDetail.DCDate)=month('" & Format(MonthOfStatistics, "MM/dd/yy") & "') " & vbCrLf)
            strUpdate.Append(" 			and year(ProcessedSupplierDCDetail.DCDate)=year('" & Format(MonthOfStatistics, "MM/dd/yy") & "'))" & vbCrLf)
            strUpdate.Append(" 			group by ProcessedSupplierDCDetail.ProductCode)")
            ActionCommand.CommandText = strUpdate.ToString
            ActionCommand.ExecuteNonQuery()
            strUpdate.Remove(0, strUpdate.Length)
            'addded on 19/04/2005
            strUpdate.Append(" if not exists(select Top 1 * from MonthEndBatches where MonthofStatistics>='" & Format(MonthOfStatistics, "MM/dd/yy") & "')" & vbCrLf)
            strUpdate.Append(" begin" & vbCrLf)
            ' Live branch: each column has its own correlated subquery over the product's batches.
            ' A product with no batches gets 0 through isnull.
            strUpdate.Append(" update ProductTrans set StockValueAtCostPrice=(select isnull(Sum(GrsStkValueatCost),0) from Batches where ProductCode=ProductTrans.ProductCode)," & vbCrLf)
            strUpdate.Append(" StockVATAtCostPrice=(select isnull(Sum(TaxStkValueatCost),0) from Batches where ProductCode=ProductTrans.ProductCode)," & vbCrLf)
            strUpdate.Append(" StockValueAtSalePrice=(select isnull(Sum(GrsStkValueatSale),0) from Batches where ProductCode=ProductTrans.ProductCode)," & vbCrLf)
            strUpdate.Append(" StockVATAtSalePrice=(select isnull(Sum(TaxStkValueatSale),0) from Batches where ProductCode=ProductTrans.ProductCode)," & vbCrLf)
            strUpdate.Append(" StockValueAtPurchasePrice=(select isnull(Sum(GrsStkValueatPurchase),0) from Batches where ProductCode=ProductTrans.ProductCode)," & vbCrLf)
            strUpdate.Append(" StockVATAtPurchasePrice=(select isnull(Sum(TaxStkValueatPurchase),0) from Batches where ProductCode=ProductTrans.ProductCode)," & vbCrLf)
            ' StockInHand is overwritten with current batch stock, replacing the walked-back
            ' month-start figure written by UpdateOpeningStock.
            strUpdate.Append(" StockInHand=(select isnull(Sum(Stock),0) from Batches where ProductCode=ProductTrans.ProductCode)," & vbCrLf)
            strUpdate.Append(" FreeStockInHand=(select isnull(Sum(FreeStock),0) from Batches where ProductCode=ProductTrans.ProductCode)," & vbCrLf)
            strUpdate.Append(" DiscountStock=(select isnull(Sum(DisStock),0) from Batches where ProductCode=ProductTrans.ProductCode)" & vbCrLf)
            ' Every ProductTrans row dated exactly MonthOfStatistics is updated, whether or not it
            ' had movements.
            strUpdate.Append(" where MonthofStatistics='" & Format(MonthOfStatistics, "MM/dd/yy") & "'" & vbCrLf)
            strUpdate.Append(" End" & vbCrLf)
            strUpdate.Append(" else" & vbCrLf)
            strUpdate.Append(" begin" & vbCrLf)
            ' Snapshot branch: every sum is limited to MonthendBatches rows of exactly
            ' MonthOfStatistics.
            strUpdate.Append(" update ProductTrans set StockValueAtCostPrice=(select isnull(Sum(GrsStkValueatCost),0) from MonthendBatches where MonthofStatistics='" & Format(MonthOfStatistics, "MM/dd/yy") & "' and ProductCode=ProductTrans.ProductCode)," & vbCrLf)
            strUpdate.Append(" StockVATAtCostPrice=(select isnull(Sum(TaxStkValueatCost),0) from MonthendBatches where MonthofStatistics='" & Format(MonthOfStatistics, "MM/dd/yy") & "' and ProductCode=ProductTrans.ProductCode)," & vbCrLf)
            strUpdate.Append(" StockValueAtSalePrice=(select isnull(Sum(GrsStkValueatSale),0) from MonthendBatches where MonthofStatistics='" & Format(MonthOfStatistics, "MM/dd/yy") & "' and ProductCode=ProductTrans.ProductCode)," & vbCrLf)
            strUpdate.Append(" StockVATAtSalePrice=(select isnull(Sum(TaxStkValueatSale),0) from MonthendBatches where MonthofStatistics='" & Format(MonthOfStatistics, "MM/dd/yy") & "' and ProductCode=ProductTrans.ProductCode)," & vbCrLf)
            strUpdate.Append(" StockValueAtPurchasePrice=(select isnull(Sum(GrsStkValueatPurchase),0) from MonthendBatches where MonthofStatistics='" & Format(MonthOfStatistics, "MM/dd/yy") & "' and ProductCode=ProductTrans.ProductCode)," & vbCrLf)
            strUpdate.Append(" StockVATAtPurchasePrice=(select isnull(Sum(TaxStkValueatPurchase),0) from MonthendBatches where MonthofStatistics='" & Format(MonthOfStatistics, "MM/dd/yy") & "' and ProductCode=ProductTrans.ProductCode)," & vbCrLf)
            ' The snapshot branch sets StockInHand from the snapshot total. A product with no
            ' snapshot rows for the month gets 0.
            strUpdate.Append(" StockInHand=(select isnull(Sum(Stock),0) from MonthendBatches where MonthofStatistics='" & Format(MonthOfStatistics, "MM/dd/yy") & "' and ProductCode=ProductTrans.ProductCode)," & vbCrLf)
            strUpdate.Append(" FreeStockInHand=(select isnull(Sum(FreeStock),0) from MonthendBatches where MonthofStatistics='" & Format(MonthOfStatistics, "MM/dd/yy") & "' and ProductCode=ProductTrans.ProductCode)," & vbCrLf)
            strUpdate.Append(" DiscountStock=(select isnull(Sum(DisStock),0) from MonthendBatches where MonthofStatistics='" & Format(MonthOfStatistics, "MM/dd/yy") & "' and ProductCode=ProductTrans.ProductCode)" & vbCrLf)
            strUpdate.Append(" where MonthofStatistics='" & Format(MonthOfStatistics, "MM/dd/yy") & "'" & vbCrLf)
            strUpdate.Append(" End")
            ActionCommand.CommandText = strUpdate.ToString
            ' Both branches travel in one command, and the server runs only the one the EXISTS
            ' selects.
            ActionCommand.ExecuteNonQuery()
            strUpdate.Remove(0, strUpdate.Length)

            'updation of saletax collected,salesvalue in divisiontrans
            strUpdate.Append(" Update DivisionTrans" & vbCrLf)
            ' Adds sale value and tax per division from every ProductSaleInformation series except
            ' 15. Rows with AdjustmentMode 'R' and products whose DivisionCode is NULL or blank
            ' are skipped. It reads the same unflagged rows as the product totals above, so it has
            ' to run before the flag updates. The isnull inside the subquery does not help a
            ' division with no rows; the IN list below keeps those divisions out.
            strUpdate.Append(" set Salevaluetoday=isnull(Salevaluetoday,0)+(select isnull(SalesValue,0) from(select  Products.DivisionCode,	" & vbCrLf)
            ' Two products of one division with amounts 100 and 50 add 150 to that division's
            ' Salevaluetoday.
            strUpdate.Append(" 		sum(ProductSaleInformation.TransactionAmount) as SalesValue" & vbCrLf)
            strUpdate.Append(" 		from ProductSaleInformation " & vbCrLf)
            strUpdate.Append(" 		inner join Products" & vbCrLf)
            strUpdate.Append(" 		on ProductSaleInformation.ProductCode=Products.ProductCode" & vbCrLf)
            strUpdate.Append(" 		where ProductSaleInformation.TransactionValidity=0 " & vbCrLf)
            strUpdate.Append(" 		and isnull(ProductSaleInformation.isstatisticsupdated,0)=0 " & vbCrLf)
            strUpdate.Append(" 		and ProductSaleInformation.SeriesTransId<>15" & vbCrLf)
            strUpdate.Append(" 		and isnull(ProductSaleInformation.AdjustmentMode,'')<>'R'" & vbCrLf)
            strUpdate.Append(" 		and (month(ProductSaleInformation.TransactionDate)=month('" & Format(MonthOfStatistics, "MM/dd/yy") & "') " & vbCrLf)
            strUpdate.Append(" 		and year(ProductSaleInformation.TransactionDate)=year('" & Format(MonthOfStatistics, "MM/dd/yy") & "'))" & vbCrLf)
            strUpdate.Append(" 		and isnull(Products.DivisionCode,'')<>''" & vbCrLf)
            strUpdate.Append(" 		group by  Products.DivisionCode	)x" & vbCrLf)
            ' The unqualified DivisionCode resolves to x, which ties each group to the
            ' DivisionTrans row being updated.
            strUpdate.Append(" 		where DivisionCode=DivisionTrans.DivisionCode)," & vbCrLf)
            strUpdate.Append(" SalesTaxcollectedtoday=isnull(SalesTaxcollectedtoday,0)+(Select isnull(SalesTax,0) from(select  Products.DivisionCode,	" & vbCrLf)
            strUpdate.Append(" 		sum(ProductSaleInformation.TaxAmount) as SalesTax" & vbCrLf)
            strUpdate.Append(" 		from ProductSaleInformation " & vbCrLf)
            strUpdate.Append(" 		inner join Products" & vbCrLf)
            strUpdate.Append(" 		on ProductSaleInformation.ProductCode=Products.ProductCode" & vbCrLf)
            strUpdate.Append(" 		where ProductSaleInformation.TransactionValidity=0 " & vbCrLf)
            strUpdate.Append(" 		and isnull(ProductSaleInformation.isstatisticsupdated,0)=0 " & vbCrLf)
            strUpdate.Append(" 		and ProductSaleInformation.SeriesTransId<>15" & vbCrLf)
            strUpdate.Append(" 		and isnull(ProductSaleInformation.AdjustmentMode,'')<>'R'" & vbCrLf)
            strUpdate.Append(" 		and (month(ProductSaleInformation.TransactionDate)=month('" & Format(MonthOfStatistics, "MM/dd/yy") & "') " & vbCrLf)
            strUpdate.Append(" 		and year(ProductSaleInformation.TransactionDate)=year('" & Format(MonthOfStatistics, "MM/dd/yy") & "'))" & vbCrLf)
            strUpdate.Append(" 		and isnull(Products.DivisionCode,'')<>''		" & vbCrLf)
            strUpdate.Append(" 		group by  Products.DivisionCode)x" & vbCrLf)
            strUpdate.Append(" 		where DivisionCode=DivisionTrans.DivisionCode)" & vbCrLf)
            strUpdate.Append(" where MonthofStatistics='" & Format(MonthOfStatistics, "MM/dd/yy") & "'" & vbCrLf)
            ' Only DivisionTrans rows dated exactly MonthOfStatistics whose division has
            ' qualifying rows are touched.
            strUpdate.Append(" and DivisionCode in (select  Products.DivisionCode	" & vbCrLf)
            strUpdate.Append(" 		from ProductSaleInformation " & vbCrLf)
            strUpdate.Append(" 		inner join Products" & vbCrLf)
            strUpdate.Append(" 		on ProductSaleInformation.ProductCode=Products.ProductCode" & vbCrLf)
            strUpdate.Append(" 		where ProductSaleInformation.TransactionValidity=0 " & vbCrLf)
            strUpdate.Append(" 		and isnull(ProductSaleInformation.isstatisticsupdated,0)=0 " & vbCrLf)
            strUpdate.Append(" 		and ProductSaleInformation.SeriesTransId<>15" & vbCrLf)
            strUpdate.Append(" 		and isnull(ProductSaleInformation.AdjustmentMode,'')<>'R'" & vbCrLf)
            strUpdate.Append(" 		and (month(ProductSaleInformation.TransactionDate)=month('" & Format(MonthOfStatistics, "MM/dd/yy") & "') " & vbCrLf)
            strUpdate.Append(" 		and year(ProductSaleInformation.TransactionDate)=year('" & Format(MonthOfStatistics, "MM/dd/yy") & "'))" & vbCrLf)
            strUpdate.Append(" 		and isnull(Products.DivisionCode,'')<>''" & vbCrLf)
            strUpdate.Append(" 		group by  Products.DivisionCode)" & vbCrLf)
            ActionCommand.CommandText = strUpdate.ToString
            ActionCommand.ExecuteNonQuery()
            strUpdate.Remove(0, strUpdate.Length)

            ' These flags stop the additive updates above from counting a row twice, because every
            ' block above only reads rows whose isstatisticsupdated is 0 or NULL. The flag updates
            ' therefore have to stay last. They mark every unflagged row in the table, whatever
            ' its date, series or TransactionValidity. A row dated in a month other than
            ' MonthOfStatistics is flagged here without having been added to any month.
            strUpdate.Append(" Update  ProductSaleInformation set isstatisticsupdated=1 where isnull(isstatisticsupdated,0)=0" & vbCrLf)
            ' Sent on its own; without TempTrans it commits at once, before the remaining flags
            ' are set.
            ActionCommand.CommandText = strUpdate.ToString
            ActionCommand.ExecuteNonQuery()
            strUpdate.Remove(0, strUpdate.Length)

            ' PurchaseTrans rows are flagged the same way, whatever their series or GRNDate.
            strUpdate.Append(" Update  PurchaseTrans set isstatisticsupdated=1 where isnull(isstatisticsupdated,0)=0" & vbCrLf)
            ActionCommand.CommandText = strUpdate.ToString
            ' Marks all unflagged PurchaseTrans rows, covering every series read above and any
            ' others.
            ActionCommand.ExecuteNonQuery()
            strUpdate.Remove(0, strUpdate.Length)

            ' Flags every unflagged PendingSupplierDcDetail row.
            strUpdate.Append(" Update  PendingSupplierDcDetail set isstatisticsupdated=1 where isnull(isstatisticsupdated,0)=0" & vbCrLf)
            ActionCommand.CommandText = strUpdate.ToString
            ' After this statement, the pending DC rows read above are no longer picked up by a
            ' later call.
            ActionCommand.ExecuteNonQuery()

            strUpdate.Remove(0, strUpdate.Length)
            ' Flags every unflagged ProcessedSupplierDcDetail row, including those of other
            ' series.
            strUpdate.Append(" Update  ProcessedSupplierDcDetail set isstatisticsupdated=1 where isnull(isstatisticsupdated,0)=0" & vbCrLf)
            ActionCommand.CommandText = strUpdate.ToString
            ' This is the last flag update. Once it returns, a repeat call for the same month adds
            ' nothing from the rows flagged here.
            ActionCommand.ExecuteNonQuery()
        Catch ex As System.Exception
            ' Statements already run stay applied unless the caller rolls TempTrans back.
            Throw ex
        End Try
    End Function

End Class
