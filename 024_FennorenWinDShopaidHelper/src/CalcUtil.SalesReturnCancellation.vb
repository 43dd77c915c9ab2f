' Spreads an extra cost over the lines of a goods receipt, rebuilds background copies of batch
' rows with adjusted stock, and cancels sales return bills or prepares them for modification. All
' work runs on a connection and transaction supplied by the caller. AddAdditionalCostToGRN reads
' the receipt lines and splits the amount by quantity or by volume. It then adds each share to the
' purchase line, its batch and every month-end batch from the month after the receipt up to today.
' UpdateBGBatches and UpdateMonthEndBGBatches replace a background row with a fresh copy of the
' live row and then set its stock from the old background value. CancelSalesReturnEntry checks the
' allowed days, locks the number series, marks the bill and its product lines invalid or hands
' over to ModifySalesreturnEntry, and may roll the transaction back itself.
Imports Microsoft.VisualBasic
Imports System  
Imports System.Text
Imports System.DBNull
Imports Fennoren.DShopaid
Imports Fennoren.DShopaid.Data4Sql
Imports System.Data
Imports System.Data.SqlClient
Imports System.Collections
Imports Fennoren.Win.Shopaid4Sql.Util
Imports System.Management
Imports System.Windows.Forms
Imports DevExpress.XtraEditors
Imports DevExpress.Utils
Imports System.Text.RegularExpressions
Imports System.Math
Imports WsCreditCardValidator4Plutus
Imports Fennoren.Win.ShopaidExceptions

Partial Public Class CalcUtil
#Region "Others"
#Region "Trigger Backend"
    ''' <summary>
    ''' Returns True once every received line has its share saved, and otherwise throws. Two queries
    ''' run over the same receipt filter: one gives totals for the whole receipt and the other gives
    ''' the individual lines. Both keep only lines whose received plus free quantity is above zero.
    ''' </summary>
    Public Shared Function AddAdditionalCostToGRN(ByVal Con As System.Data.IDbConnection, ByVal Trans As System.Data.IDbTransaction, ByVal GRNDate As Date, ByVal GRNTransNo As String, ByVal CostHeadID As Integer, ByVal Amount As Double) As Boolean
        Try
            Dim PerUnitCost As Double
            Dim Batch As Batch
            Dim CDMaster As CreditDebitMaster
            Dim IndentInfo As IndentInformation
            Dim MEndBatch As MonthEndBatch
            Dim StockValue As Double
            Dim VolumeValue As Double
            Dim i As Integer
            Dim WhereStr As String
            Dim mstr As System.Text.StringBuilder
            Dim SPTRans As PurchaseTrans
            Dim dstTemp As DataSet
            Dim sqlstr As String
            Dim sqlstr2 As String
            Dim LoDate As Date
            Dim MeBatchWhere As String
            ' The date is formatted MM/dd/yy and single quotes in the transaction number are
            ' doubled. The same filter is reused for the indent load, both queries and each
            ' PurchaseTrans lookup.
            WhereStr = "GRNDate='" & Format(GRNDate, "MM/dd/yy") & "' And TransNo='" & Replace(GRNTransNo, "'", "''") & "'"
            IndentInfo = New IndentInformation(WhereStr, Con, Trans, True, True)
            sqlstr = "Select P.ProductName,PT.*,P.Volume,V.MeasurementID,(ISNull(P.Volume,0)* V.ConversionFactor) VolumeInCubicFoot From dvw_PurchaseTrans PT "
            sqlstr += " Left Join Products P On P.ProductCode=PT.ProductCode "
            ' A product with no measurement id, or id 0, is converted with the factor of
            ' measurement 1.
            sqlstr += " Left Join VolumeMeasurements V On V.MeasurementID=(Case When IsNull(P.MeasurementID,0)=0 Then 1 Else P.MeasurementID End)"
            sqlstr += " Where " & WhereStr & " And (PT.StockReceived+PT.FreeQty) > 0 "

            ' Grouping by date and transaction number yields one totals row. VolumeInCubicFoot
            ' here is the sum of each line's unit volume and is not multiplied by quantity.
            sqlstr2 = "Select Sum(PT.StockReceived+PT.FreeQty) Quantity, Sum(ISNull(P.Volume,0)* V.ConversionFactor) VolumeInCubicFoot From dvw_PurchaseTrans PT "
            sqlstr2 += " Left Join Products P On P.ProductCode=PT.ProductCode "
            sqlstr2 += " Left Join VolumeMeasurements V On V.MeasurementID=(Case When IsNull(P.MeasurementID,0)=0 Then 1 Else P.MeasurementID End)"
            sqlstr2 += " Where " & WhereStr & " And (PT.StockReceived+PT.FreeQty)  > 0 "
            sqlstr2 += " Group By GRNDate,TransNo"
            dstTemp = GetDataSet4Query(sqlstr2, Con, Trans)
            ' If no line qualifies, a WsRollbackException is thrown before anything is changed.
            If Not (dstTemp.Tables.Count > 0 AndAlso dstTemp.Tables(0).Rows.Count > 0) Then
                Throw New WsRollbackException("Unable To Retreive GRN Details")
            End If
            StockValue = dstTemp.Tables(0).Rows(0).Item("Quantity")
            VolumeValue = dstTemp.Tables(0).Rows(0).Item("VolumeInCubicFoot")
            dstTemp = GetDataSet4Query(sqlstr, Con, Trans)
            If Not (dstTemp.Tables.Count > 0 AndAlso dstTemp.Tables(0).Rows.Count > 0) Then
                Throw New WsRollbackException("Unable To Retreive GRN Details")
            End If
            ' The cost head's CostCalculation value chooses the split: 1 divides by volume, and
            ' any other value divides by total quantity.
            CDMaster = New CreditDebitMaster("CreditDebitID=" & CostHeadID, Con, Trans, False)
            ' In volume mode, every line with zero volume is collected first, with the product
            ' code padded to 8 characters. One exception then lists them all, so no partial update
            ' starts.
            If CDMaster.CostCalculation = 1 Then
                mstr = New StringBuilder
                For i = 0 To dstTemp.Tables(0).Rows.Count - 1
                    If dstTemp.Tables(0).Rows(i).Item("VolumeInCubicFoot") = 0 Then
                        mstr.Append(LSet(dstTemp.Tables(0).Rows(i).Item("ProductCode"), 8) & " - " & dstTemp.Tables(0).Rows(i).Item("ProductName") & vbCrLf)
                    End If
                Next
                If mstr.Length > 0 Then
                    Throw New WsRollbackException("Unable To Find The Volume Details For The Products : " & vbCrLf & vbCrLf & mstr.ToString)
                End If
            End If
            For i = 0 To dstTemp.Tables(0).Rows.Count - 1
                If CDMaster.CostCalculation = 1 Then
                    If dstTemp.Tables(0).Rows(i).Item("VolumeInCubicFoot") <> 0 Then
                        ' Volume share example: Amount 120, receipt volume 60 and line volume 15
                        ' give (120 / 60) * 15 = 30.
                        PerUnitCost = (Amount / VolumeValue) * dstTemp.Tables(0).Rows(i).Item("VolumeInCubicFoot")
                    Else
                        XtraMessageBox.Show("Product : Unable To Find Volumn Detail For Above Said Product" & vbCrLf & "Please Assign Volumn Details For The Same")
                    End If
                Else
                    ' Quantity share example: Amount 100 and a total quantity of 50 give 2, added
                    ' to every line.
                    PerUnitCost = Amount / StockValue
                End If
                ' Each line is reloaded by its ID. Its item cost is rebuilt as original plus
                ' accumulated additional cost, so repeated calls add up.
                SPTRans = New PurchaseTrans(WhereStr & " And ID=" & dstTemp.Tables(0).Rows(i).Item("ID"), Con, Trans, False, False)
                SPTRans.AdditionalCost += PerUnitCost
                SPTRans.Itemcost = SPTRans.AdditionalCost + SPTRans.OriginalItemCost

                ' The batch named on the purchase line gets the same share and the same rebuild of
                ' its item cost.
                Batch = New Batch("BatchCode=" & SPTRans.Batchcode, Con, Trans, False, True)
                Batch.AdditionalCost += PerUnitCost
                Batch.ItemCost = Batch.OriginalItemCost + Batch.AdditionalCost
                Batch.Update()
                ' This gives the first day of the month after the receipt. For 15 March, adding a
                ' month gives 15 April, and subtracting 14 days gives 1 April.
                LoDate = DateAdd(DateInterval.Day, -(DatePart(DateInterval.Day, GRNDate) - 1), DateAdd(DateInterval.Month, 1, GRNDate))
                ' The loop walks month by month up to the current server date, and each month's
                ' key is normalised to MM/01/yy.
                While LoDate <= GetDate(Nothing, Nothing, "")
                    Try
                        MeBatchWhere = "BatchCode=" & SPTRans.Batchcode & " And MonthOfStatistics='" & Format(LoDate, "MM/01/yy") & "'"
                        Try
                            ' When the month-end batch does not exist yet, it is created for that
                            ' month and then loaded again.
                            MEndBatch = New MonthEndBatch(MeBatchWhere, Con, Trans, True)
                        Catch ex As MonthEndBatchNotFoundException
                            CreateMonthEndBatches(LoDate, SPTRans.Batchcode, Con, Trans, Nothing)
                            MEndBatch = New MonthEndBatch(MeBatchWhere, Con, Trans, True)
                        End Try

                        MEndBatch.AdditionalCost += PerUnitCost
                        MEndBatch.ItemCost = MEndBatch.OriginalItemCost + MEndBatch.AdditionalCost
                        MEndBatch.Update()
                    Catch ex As System.Exception
                    End Try
                    LoDate = DateAdd(DateInterval.Month, 1, LoDate)
                End While

                ' The purchase line is saved only after its batch and all month-end batches are
                ' updated.
                SPTRans.Update()
            Next
            Return True
        Catch ex As System.Exception
            Throw ex
        End Try
    End Function
#End Region
    ''' <summary>
    ''' BGBatches holds a background copy of a batch row. The old stock and temporary stock are read
    ''' before the row is deleted and copied again from batches, so the new stock is based on the
    ''' previous background value, not the live one.
    ''' </summary>
    Public Shared Sub UpdateBGBatches(ByVal Tranid As Integer, ByVal BCode As Long, ByVal PCode As Long, ByVal Stock As Double, ByVal Tcon As IDbConnection, ByVal TTrans As IDbTransaction)
        Dim Batch As BGBatch
        Dim tstock As Double
        Dim tempstock As Double
        Dim percent As Double
        Dim whrstr As String
        Try
            ' The ItemCostPercentage option is passed to UpdateStockValue after the stock changes.
            percent = GetOptionParameter(1, "ItemCostPercentage", False, False, Nothing, Nothing, Nothing)
            Batch = New BGBatch("BatchCode=" & BCode, Tcon, TTrans, False)
            tstock = Batch.Stock
            tempstock = Batch.TemporaryStock
            whrstr = "delete from BGBatches where BatchCode=" & BCode
            ExecuteQryNSP(Tcon, CmdType.Text, ExecuteMode.ExecuteNonQuery, TTrans, whrstr, Nothing, Nothing)
            whrstr = "Insert into BGBatches select * from batches where Batchcode=" & BCode
            ExecuteQryNSP(Tcon, CmdType.Text, ExecuteMode.ExecuteNonQuery, TTrans, whrstr, Nothing, Nothing)
            ' Tranid 4 adds the absolute quantity, and any other id subtracts it. With old stock
            ' 10 and Stock 3, the result is 13 for id 4 and 7 otherwise. A Stock of -3 with id 4
            ' also gives 13.
            If Tranid = 4 Then
                Batch.Stock = tstock + Math.Abs(Stock)
            Else
                Batch.Stock = tstock - Stock
            End If
            Batch.TemporaryStock = tempstock
            Batch.UpdateStockValue(percent)
            Batch.Update()
        Catch ex As System.Exception
            whrstr = "Insert into BGBatches select * from batches where Batchcode=" & BCode
            ExecuteQryNSP(Tcon, CmdType.Text, ExecuteMode.ExecuteNonQuery, TTrans, whrstr, Nothing, Nothing)
            Batch = New BGBatch("BatchCode=" & BCode, Tcon, TTrans, False)
            Batch.Stock = Stock
            Batch.Update()
        End Try
    End Sub
    ''' <summary>
    ''' This is the month-end counterpart of UpdateBGBatches. Rows are keyed by batch and by
    ''' MonthOfStatistics formatted MM/01/yy, so any day of a month selects that month's row.
    ''' </summary>
    Public Shared Sub UpdateMonthEndBGBatches(ByVal TranId As Integer, ByVal BCode As Long, ByVal PCode As Long, ByVal Stock As Double, ByVal MonthofStat As Date, ByVal Tcon As IDbConnection, ByVal TTrans As IDbTransaction)
        Dim tstock As Double
        Dim tempstock As Double
        Dim Batch As MonthEndBGBatch
        Dim whrstr As String
        Dim percent As Double
        Try
            percent = GetOptionParameter(1, "ItemCostPercentage", False, False, Nothing, Nothing, Nothing)
            Batch = New MonthEndBGBatch("BatchCode=" & BCode & " And MonthOfStatistics='" & Format(MonthofStat, "MM/01/yy") & "'", Tcon, TTrans, False)
            tstock = Batch.Stock
            tempstock = Batch.TemporaryStock
            whrstr = "delete from MonthEndBGBatches where BatchCode=" & BCode & " And MonthOfStatistics='" & Format(MonthofStat, "MM/01/yy") & "'"
            ExecuteQryNSP(Tcon, CmdType.Text, ExecuteMode.ExecuteNonQuery, TTrans, whrstr, Nothing, Nothing)
            whrstr = "Insert into MonthEndBGBatches select * from MonthEndBatches where Batchcode=" & BCode & " And MonthOfStatistics='" & Format(MonthofStat, "MM/01/yy") & "'"
            ExecuteQryNSP(Tcon, CmdType.Text, ExecuteMode.ExecuteNonQuery, TTrans, whrstr, Nothing, Nothing)
            If TranId = 4 Then
                Batch.Stock = tstock + Math.Abs(Stock)
            Else
                Batch.Stock = tstock - Stock
            End If
            Batch.TemporaryStock = tempstock
            Batch.UpdateStockValue(percent)
            Batch.Update()
        Catch ex As System.Exception
            ' The fallback copies again from MonthEndbatches for the same month and sets the stock
            ' directly to Stock.
            whrstr = "Insert into MonthEndBGBatches select * from MonthEndbatches where Batchcode=" & BCode & " And MonthOfStatistics='" & Format(MonthofStat, "MM/01/yy") & "'"
            ExecuteQryNSP(Tcon, CmdType.Text, ExecuteMode.ExecuteNonQuery, TTrans, whrstr, Nothing, Nothing)
            Batch = New MonthEndBGBatch("BatchCode=" & BCode & " And MonthOfStatistics='" & Format(MonthofStat, "MM/01/yy") & "'", Tcon, TTrans, False)
            Batch.Stock = Stock
            Batch.Update()
        End Try
    End Sub

#Region "Sales Return Entry Cancellation Module"

    ''' <summary>
    ''' Returns True when a bill is cancelled, or when BillModification is set and
    ''' ModifySalesreturnEntry succeeds. It returns False when the day limit fails, the bill is
    ''' already cancelled, the bill is not found, or no product lines come back.
    ''' </summary>
    Public Shared Function CancelSalesReturnEntry(ByVal Con As System.Data.IDbConnection, ByVal Trans As System.Data.IDbTransaction, ByVal BillDate As Date, ByVal BNumber As String, ByVal BillMode As Integer, ByVal SpreadCtrl As FarPoint.Win.Spread.FpSpread, Optional ByVal BillModification As Boolean = False) As Boolean
        Dim Result As Boolean
        Dim dst1 As DataSet
        Dim BillPayments As MBillPayments
        Dim Customer As Customer
        Dim i As Integer
        Dim whstr, sqlstr, SeriesName As String
        Dim CustomerType As Integer
        Dim CancelRemarks As String
        Dim Stock As Double
        Dim NetUsed As Boolean
        Dim params As MyParameterCollection
        Dim CpendingPayment As CPendingPayment
        Dim CPaymentInformation As CPaymentInformation
        Dim Cblcol As New Collection
        Dim CrNote As Collection
        Dim MSaleInfo As MSaleInformation
        Dim MProductSaleInfo As MProductSaleInformation
        Dim params1 As MyParameterCollection
        Dim dtl1 As DataTable
        Dim Modification As Boolean
        Dim BillNum As Integer
        Dim PCN As New Collection
        CrNote = New Collection
        ' CreditDebitNumber is not declared in this method, so this call resets shared state.
        CreditDebitNumber = New Collection
        Dim STime As Date
        Dim eachCreditDebit As SalesCreditDebitInfo
        Dim sl As System.Collections.Hashtable
        Dim value1 As Double

        ' The bill is identified by series transaction id, bill date (MM/dd/yy) and bill number
        ' with quotes doubled.
        whstr = "SeriesTransid = " & BillMode & " and BillDate = '" & Format(BillDate, "MM/dd/yy") & "' and BNumber = '" & Replace(BNumber, "'", "''") & "'"
        Try
            ' The allowed-days check runs only for BillMode 48. For any other mode, Result stays
            ' False and the method rolls back and returns False.
            If BillModification Then
                If BillMode = 48 Then Result = CheckTransactionDays(BillDate, 2, "RETURNBill Modification Days", Date.MinValue, "")
            Else
                If BillMode = 48 Then Result = CheckTransactionDays(BillDate, 2, "RETURNBill Cancellation Days", Date.MinValue, "")
            End If

            If Not Result Then
                ' The rollback happens here, before returning False.
                Trans.Rollback()
                CancelSalesReturnEntry = False
                Exit Try
            End If
            ' If no bill matches, this throws SaleInformationNotFoundException, which is handled
            ' at the end of the method.
            MSaleInfo = New MSaleInformation(whstr, Con, Trans, True)
            ' The xlock hint takes an exclusive lock on the number series table, which is held
            ' until the transaction ends.
            GetDataSet4Query("select * from numberseries4terminal with (xlock) ", Con, Trans) 'Attach For Number series Transaction Validity n Update...
            If MSaleInfo.Transactionvalidity <> 0 Then
            Else
                ' The payment and customer loads ignore their own errors, so a missing payment or
                ' customer does not stop the cancellation.
                If MSaleInfo.SeriesTransID = 48 Then
                    Try
                        BillPayments = New MBillPayments(whstr, Con, Trans, True)
                    Catch ex As System.Exception
                    End Try
                End If
                Try
                    Customer = New Customer("CustomerCode = " & MSaleInfo.Customercode, Con, Trans, False)
                    CustomerType = Customer.Customertype
                Catch ex As System.Exception
                End Try
                SeriesName = MSaleInfo.SeriesName
                ' SeriesName and BillNum are passed to ModifySalesreturnEntry on the modification
                ' path.
                BillNum = MSaleInfo.Billnumber ' -- Attach to update record for Number series ...
            End If

            If MSaleInfo.Transactionvalidity <> 0 Then
                ' The "already cancelled" message and the rollback appear only for BillMode 48.
                ' Other modes just return False.
                If BillMode = 48 Then
                    Trans.Rollback()
                    XtraMessageBox.Show("Return Bill Already Cancelled", msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
                CancelSalesReturnEntry = False
                Exit Try
            End If
            If Not BillModification Then
                MSaleInfo.Transactionvalidity = 1
                If MSaleInfo.SeriesTransID = 48 Then
                    Update("MBillPayments", "TransactionValidity=1", Con, Trans, whstr, Nothing)
                End If
                MSaleInfo.Cancelleddate = GetDate(Nothing, Nothing, "")
                MSaleInfo.Cancelledtime = GetDateTime(Nothing, Nothing)
                MSaleInfo.Usercancelled = UserName
                Dim CRemark As String = ""

                If BillMode = 48 Then

                    ' Option value 0 asks for an optional remark. Value 1 keeps asking until a
                    ' non-blank remark is entered. Any other value records no remark.
                    If GetOptionParameter(2, "Remarks In Sales Return Cancellation", True, False, Nothing, Nothing, Nothing) = 0 Then
                        CRemark = AcceptRemarks(Nothing, Nothing, Nothing, False, False, False)
                        MSaleInfo.CancelRemark = CRemark
                    ElseIf GetOptionParameter(2, "Remarks In Sales Return Cancellation", True, False, Nothing, Nothing, Nothing) = 1 Then
                        CRemark = AcceptRemarks(Nothing, Nothing, Nothing, False, False, False)
                        Do While CRemark.Trim() = ""
                            XtraMessageBox.Show("Enter Valid Remark - [Compulsory]", msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            CRemark = AcceptRemarks(Nothing, Nothing, Nothing, False, False, False)
                        Loop
                        MSaleInfo.CancelRemark = CRemark
                    Else

                    End If
                End If


            Else
                ' In modification mode, a fresh copy of the bill is loaded and saved immediately
                ' with the cancel date, time, user and remark, but TransactionValidity is left
                ' unchanged. Errors on this path are ignored.
                Try
                    Dim billinfo As MSaleInformation
                    billinfo = New MSaleInformation(whstr, Con, Trans, False)
                    billinfo.Cancelleddate = GetDate(Nothing, Nothing, "")
                    billinfo.Cancelledtime = GetDateTime(Nothing, Nothing)
                    billinfo.Usercancelled = UserName
                    Dim CRemark As String = ""

                    If BillMode = 48 Then

                        If GetOptionParameter(2, "Remarks In Sales Return Modification", True, False, Nothing, Nothing, Nothing) = 0 Then
                            CRemark = AcceptRemarks(Nothing, Nothing, Nothing, False, False, False)
                            billinfo.CancelRemark = CRemark
                        ElseIf GetOptionParameter(2, "Remarks In Sales Return Modification", True, False, Nothing, Nothing, Nothing) = 1 Then
                            CRemark = AcceptRemarks(Nothing, Nothing, Nothing, False, False, False)
                            Do While CRemark.Trim() = ""
                                XtraMessageBox.Show("Enter Valid Remark - [Compulsory]", msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                CRemark = AcceptRemarks(Nothing, Nothing, Nothing, False, False, False)
                            Loop
                            billinfo.CancelRemark = CRemark
                        Else

                        End If
                    End If
                    billinfo.Update()
                Catch exx As System.Exception
                Finally
                End Try
            End If
            ' The stored procedure is always called with transmode 48, whatever BillMode is.
            params = New MyParameterCollection
            params.Add(New MyParameter("@BillDate", Format(MSaleInfo.Billdate, "MM/dd/yy")))
            params.Add(New MyParameter("@BNumber", MSaleInfo.BNumber))
            params.Add(New MyParameter("@Transmode", 48))
            dst1 = GetDataSet4SP("dsp_ProductDetails4BillCancellation", params, Con, Trans)
            dtl1 = dst1.Tables(0)
            ' If the procedure returns no rows, the method returns False and the in-memory cancel
            ' flags on MSaleInfo are never saved.
            If dtl1.Rows.Count > 0 Then
                ' The product rows are bound to the spread control. The header map then gives the
                ' column index of "id" for each row.
                SpreadCtrl.DataSource = dtl1
                sl = New System.Collections.Hashtable
                LoadHeaderDetailsinHashTable(sl, SpreadCtrl)
                For i = 0 To SpreadCtrl.ActiveSheet.RowCount - 1
                    With SpreadCtrl.ActiveSheet
                        ' Each row's id text is converted with Val and used to load the matching
                        ' product sale line.
                        MProductSaleInfo = New MProductSaleInformation("ID =" & Val(.Cells(i, GetHeaderIndex("id", sl)).Text), Con, Trans, True)
                        whstr = "Productcode = " & MProductSaleInfo.Productcode & " and MonthofStatistics = '" & CDate(Format(MProductSaleInfo.Transactiondate, "MM/01/yy")) & "'"
                        If Not BillModification Then
                            MProductSaleInfo.Transactionvalidity = 1
                            MProductSaleInfo.Update() 'Update the Bill cancelled info to MProductsaleinfo table...
                        End If
                    End With
                Next

                If Not BillModification Then
                    ' The bill header is saved after all its product lines are marked invalid.
                    MSaleInfo.Update()   'Update the Bill cancelled info to MSaleInfo table...
                End If

                If BillModification Then
                    ' If the modification fails, the global bill series, number, modification
                    ' count, time and BillModification flag are cleared before returning False.
                    If ModifySalesreturnEntry(BillDate, MSaleInfo.Billtime, BNumber, BillMode, Con, Trans, SeriesName, BillNum, Nothing) Then
                        CancelSalesReturnEntry = True
                    Else
                        BillSeriesName = ""
                        BillNumber = 0
                        ModificationCount = 0
                        BillTime = Nothing
                        Globe.BillModification = False
                        CancelSalesReturnEntry = False
                        Exit Try
                    End If
                Else
                    CancelSalesReturnEntry = True
                End If
            End If
        Catch SINFE As SaleInformationNotFoundException
            If BillModification Then
            Else
                If BillMode = 48 Then XtraMessageBox.Show("Return Bill Not Found", msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
                CancelSalesReturnEntry = False
                Exit Try
            End If
        Finally
            ' The dataset is disposed on every exit path, including the early exits.
            If dst1 IsNot Nothing Then dst1.Dispose()
        End Try

    End Function

#End Region
#End Region
End Class
