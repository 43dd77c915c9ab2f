' Reverses stock effects tied to goods-receipt (GRN) records. One routine undoes sale-linked stock
' adjustments. Two routines zero the stock of a run of gift voucher or gift card batches and
' delete their issue rows. Two more test whether any such issue rows still have a status other
' than 1, filtering by the same product, GRN date and GRN keys the cancel routines delete by. All
' writes go through the caller's connection and transaction, and nothing here commits or rolls
' back.
Imports Fennoren.Win.Shopaid
Imports Fennoren.DShopaid
Imports System.Data.SqlClient
Imports System.Math
Imports Fennoren.Win.DShopaid.Maintainence
Imports Fennoren.win.DShopaid.PrintSettings
Imports Fennoren.Win.DShopaid.InwardCopies
Imports Fennoren.Win.DShopaid.Billcopies
Imports DevExpress.XtraEditors
Imports FarPoint.Win.Spread
Imports System.Security
Imports Fennoren.DShopaid.Data4Sql

Partial Public Class CalcUtil
    ''' <summary>
    ''' Undoes the stock added by the sale-adjustment records linked to one GRN, then removes or
    ''' invalidates those sale records depending on IsCancel. Any error is rethrown to the caller.
    ''' </summary>
    Private Shared Sub RestoreNegativeStockAdjustment(ByVal GrnNo As Long, ByVal GrnDate As Date, ByVal InvSeries As String, ByVal Con As IDbConnection, ByVal Trans As IDbTransaction, ByVal IsCancel As Boolean)
        Dim ds, dsBAT As DataSet
        Dim dt, dtBAT As DataTable
        Dim i, j As Integer
        Dim str As String
        Try
            ' Picks the purchase rows of this GRN whose ReferenceType is SA. Each of them points
            ' at sale records through ReferenceNumber and ReferenceDate.
            ds = Util.GetDataSet4Query("Select * From PurchaseTrans Where GRNNumber=" & GrnNo & " And GRNDate='" & Format(GrnDate, "MM/dd/yy") & "' And InvoiceSeries='" & Replace(InvSeries, "'", "''") & "' And ReferenceType='SA'", Con, Trans)
            dt = ds.Tables(0)
            For i = 0 To dt.Rows.Count - 1
                ' Rows without a reference number are skipped, because there is nothing to match
                ' them against.
                If Not IsDBNull(dt.Rows(i)("ReferenceNumber")) Then
                    dsBAT = Util.GetDataSet4Query("Select * From ProductSaleInformation" & _
                    " Where BNumber='" & Replace(Convert.ToString(dt.Rows(i)("ReferenceNumber")), "'", "''") & "' And TransactionDate='" & Format(dt.Rows(i)("ReferenceDate"), "MM/dd/yy") & "'", Con, Trans)
                    dtBAT = dsBAT.Tables(0)
                    For j = 0 To dtBAT.Rows.Count - 1
                        ' Each sale quantity is subtracted from three tables: live Batches,
                        ' H_Batches, and MonthEndBatches for the sale's month and every later
                        ' month. A TransactionDate in month 03, for example, gives
                        ' MonthOfStatistics>='03/01/yy'.
                        str = "Stock=Stock - " & dtBAT.Rows(j)("Quantity")
                        Util.Update("Batches", str, Con, Trans, "BatchCode=" & dtBAT.Rows(j)("BatchCode"), Nothing)
                        Util.Update("H_Batches", str, Con, Trans, "BatchCode=" & dtBAT.Rows(j)("BatchCode"), Nothing)
                        Util.Update("MonthEndBatches", str, Con, Trans, "BatchCode=" & dtBAT.Rows(j)("BatchCode") & " And MonthOfStatistics>='" & Format(dtBAT.Rows(j)("TransactionDate"), "MM/01/yy") & "'", Nothing)
                        ' With IsCancel the sale record stays but is flagged
                        ' TransactionValidity=1. Otherwise it is deleted. In both cases its stock
                        ' has already been subtracted above.
                        If IsCancel Then
                            Util.Update("ProductSaleInformation", "TransactionValidity=1", Con, Trans, "ID=" & dtBAT.Rows(j)("ID"), Nothing)
                        Else
                            Util.Delete("ProductSaleInformation", Con, Trans, "ID=" & dtBAT.Rows(j)("ID"))
                        End If
                    Next
                End If
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Zeroes the stock of every batch issued for a gift voucher range and then deletes that GRN's
    ''' GiftVoucher rows. Returns False on any exception, leaving whatever was already written
    ''' inside the caller's transaction.
    ''' </summary>
    Public Shared Function CancellGiftVoucherBatch(ByVal con As IDbConnection, ByVal trans As IDbTransaction, ByVal dr As DataRow) As Boolean
        Try
            Dim TransNo As String = dr.Item("Transno")
            Dim GrnDate As Date = dr.Item("Grndate")
            Dim BatchCode As Integer = dr.Item("Batchcode")
            Dim VoucherRange As String = dr.Item("GiftVoucherRange")
            Dim ProdCode As Integer = dr.Item("Productcode")


            ' GiftVoucherRange must read "start-end". A value without a dash fails on
            ' TransNumStr(1) and returns False. An end below the start skips the loop, but the
            ' vouchers are still deleted.
            Dim TransNumStr() As String = Split(VoucherRange, "-")
            Dim StartingTranNum As Integer = CInt(TransNumStr(0))
            Dim EndingTranNum As Integer = CInt(TransNumStr(1))
            Dim tmpBatchCode As Integer = BatchCode


            Dim WhrClause As String = "productcode=" & ProdCode & " and grndate='" & Format(GrnDate, "MM/dd/yy") & "' and grntransno='" & Replace(TransNo, "'", "''") & "'"


            ' One pass per voucher number, with batch codes walking downward from the row's
            ' Batchcode. A range of 101-105 gives five passes over BatchCode through BatchCode-4.
            For k As Integer = StartingTranNum To EndingTranNum

                ' If the GRN falls in the current month and year, the live Batch row is zeroed.
                ' Otherwise the month-end row for the GRN's month is zeroed instead. The current
                ' date is read again on each pass.
                If Month(Util.GetDate(Nothing, Nothing, "")) = Month(GrnDate) And Year(Util.GetDate(Nothing, Nothing, "")) = Year(GrnDate) Then

                    Dim cBatchObj As New Fennoren.DShopaid.Data4Sql.Batch("Batchcode=" & tmpBatchCode, con, trans, True, True)

                    cBatchObj.Stock = 0
                    cBatchObj.Update()
                    ' The stock value is recomputed right after the stock change, using the
                    ' ItemCostPercentage option.
                    Fennoren.DShopaid.Data4Sql.Batch.UpdateStockValue(tmpBatchCode, Util.GetOptionParameter(1, "ItemCostPercentage", False, False, Nothing, Nothing, Nothing), con, trans)

                Else

                    Dim cMonthEndBatchObj As Fennoren.DShopaid.Data4Sql.MonthEndBatch
                    Dim cMonthEndQueryString As String

                    cMonthEndQueryString = "Batchcode=" & tmpBatchCode & " and Monthofstatistics='" & _
                        Format(GrnDate, "MM/01/yy") & "'"
                    ' When no month-end row exists for this batch and month, CreateMonthEndBatches
                    ' builds it and the load is retried. A second failure reaches the outer
                    ' handler and returns False.
                    Try
                        cMonthEndBatchObj = New Fennoren.DShopaid.Data4Sql.MonthEndBatch(cMonthEndQueryString, con, trans, True)
                    Catch ex As Fennoren.DShopaid.MonthEndBatchNotFoundException

                        Util.CreateMonthEndBatches(GrnDate, tmpBatchCode, con, trans, Nothing)

                        cMonthEndBatchObj = New Fennoren.DShopaid.Data4Sql.MonthEndBatch(cMonthEndQueryString, con, trans, True)
                    End Try

                    cMonthEndBatchObj.Stock = 0
                    cMonthEndBatchObj.Update()
                    Fennoren.DShopaid.Data4Sql.MonthEndBatch.UpdateBatchStockValue(CDate(Format(GrnDate, "01/MM/yy")), tmpBatchCode, _
                        Util.GetOptionParameter(1, "ItemCostPercentage", False, False, Nothing, Nothing, Nothing), con, trans)

                End If
                tmpBatchCode = tmpBatchCode - 1
            Next
            ' The delete runs only after every batch has been zeroed. It matches by product, GRN
            ' date and transaction number, not by voucher number.
            Util.Delete("GiftVoucher", con, trans, WhrClause)
            Return True
        Catch ex As Exception

            Return False
        End Try
    End Function
    ''' <summary>
    ''' Same procedure as CancellGiftVoucherBatch, applied to gift cards. GiftCardTrans rows are
    ''' matched by GRN series and GRN number rather than by transaction number.
    ''' </summary>
    Public Shared Function CancellGiftCardBatch(ByVal con As IDbConnection, ByVal trans As IDbTransaction, ByVal dr As DataRow) As Boolean
        Try
            Dim TransNo As String = dr.Item("Transno")
            Dim GrnDate As Date = dr.Item("Grndate")
            Dim BatchCode As Integer = dr.Item("Batchcode")
            Dim GiftCardRange As String = dr.Item("GiftCardRange")
            Dim ProdCode As Integer = dr.Item("Productcode")


            Dim TransNumStr() As String = Split(GiftCardRange, "-")
            Dim StartingTranNum As Integer = CInt(TransNumStr(0))
            Dim EndingTranNum As Integer = CInt(TransNumStr(1))
            Dim tmpBatchCode As Integer = BatchCode


            ' InvoiceSeries goes through Convert.ToString, so a DBNull in that column does not
            ' throw at this point.
            Dim WhrClause As String = "productcode=" & ProdCode & " and grndate='" & Format(GrnDate, "MM/dd/yy") & "' and grnSeries='" & Replace(Convert.ToString(dr.Item("InvoiceSeries")), "'", "''") & "' And GRNNumber=" & dr.Item("GRNNumber")


            For k As Integer = StartingTranNum To EndingTranNum
                ' The month test reads the GRNDate column again instead of using GrnDate. Both
                ' come from the same column of the row.
                If Month(Util.GetDate(Nothing, Nothing, "")) = Month(dr.Item("GRNDate")) And Year(Util.GetDate(Nothing, Nothing, "")) = Year(dr.Item("GRNDate")) Then
                    Dim cBatchObj As New Fennoren.DShopaid.Data4Sql.Batch("Batchcode=" & tmpBatchCode, con, trans, True, True)
                    cBatchObj.Stock = 0
                    cBatchObj.Update()
                    Fennoren.DShopaid.Data4Sql.Batch.UpdateStockValue(tmpBatchCode, Util.GetOptionParameter(1, "ItemCostPercentage", False, False, Nothing, Nothing, Nothing), con, trans)


                Else
                    Dim cMonthEndBatchObj As Fennoren.DShopaid.Data4Sql.MonthEndBatch

                    Dim cMonthEndQueryString As String

                    cMonthEndQueryString = "Batchcode=" & tmpBatchCode & " and Monthofstatistics='" & _
                        Format(GrnDate, "MM/01/yy") & "'"
                    Try
                        cMonthEndBatchObj = New Fennoren.DShopaid.Data4Sql.MonthEndBatch(cMonthEndQueryString, con, trans, True)
                    Catch ex As Fennoren.DShopaid.MonthEndBatchNotFoundException

                        Util.CreateMonthEndBatches(GrnDate, tmpBatchCode, con, trans, Nothing)

                        cMonthEndBatchObj = New Fennoren.DShopaid.Data4Sql.MonthEndBatch(cMonthEndQueryString, con, trans, True)
                    End Try
                    ' As in the voucher routine, stock is set to zero before its value is
                    ' recomputed for the first day of the GRN's month.
                    cMonthEndBatchObj.Stock = 0
                    cMonthEndBatchObj.Update()
                    Fennoren.DShopaid.Data4Sql.MonthEndBatch.UpdateBatchStockValue(CDate(Format(GrnDate, "01/MM/yy")), tmpBatchCode, Util.GetOptionParameter(1, "ItemCostPercentage", False, False, Nothing, Nothing, Nothing), con, trans)

                End If
                tmpBatchCode = tmpBatchCode - 1
            Next
            ' The gift card rows are deleted once, after the loop, using the series, number,
            ' product and date filter built above.
            Util.Delete("GiftCardTrans", con, trans, WhrClause)
            Return True
        Catch ex As Exception

            Return False
        End Try
    End Function
    ''' <summary>
    ''' Returns True only when this GRN has no GiftVoucher rows for the product with a status other
    ''' than 1, meaning every matching voucher has status 1 or none exist. A query error also
    ''' returns False, so it cannot be told apart from finding open vouchers.
    ''' </summary>
    Public Shared Function CheckGiftVoucherBatch(ByVal con As IDbConnection, ByVal trans As IDbTransaction, ByVal dr As DataRow) As Boolean
        Try
            Dim TransNo As String = dr.Item("Transno")
            Dim GrnDate As Date = dr.Item("Grndate")
            Dim BatchCode As Integer = dr.Item("Batchcode")
            Dim ProdCode As Integer = dr.Item("Productcode")

            Dim WhrClause As String = "productcode=" & ProdCode & " and grndate='" & Format(GrnDate, "MM/dd/yy") & "' and grntransno='" & Replace(TransNo, "'", "''") & "' and status<>1"

            Dim dtGift As DataTable = Util.GetDataSet4Query("select Productcode from Giftvoucher where " & WhrClause, con, trans).Tables(0)
            If dtGift.Rows.Count = 0 Then Return True
            Return False

        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Gift card counterpart of CheckGiftVoucherBatch. True means no GiftCardTrans row for this
    ''' product and GRN has a status other than 1, and any error gives False.
    ''' </summary>
    Public Shared Function CheckGiftCardBatch(ByVal con As IDbConnection, ByVal trans As IDbTransaction, ByVal dr As DataRow) As Boolean
        Try
            Dim TransNo As String = dr.Item("Transno")
            Dim Grnno As Integer = dr.Item("GRNNumber")
            Dim GrnDate As Date = dr.Item("Grndate")
            Dim BatchCode As Integer = dr.Item("Batchcode")
            Dim ProdCode As Integer = dr.Item("Productcode")

            ' Uses the same series and GRN-number filter as CancellGiftCardBatch's delete, with
            ' status<>1 added.
            Dim WhrClause As String = "productcode=" & ProdCode & " and grndate='" & Format(GrnDate, "MM/dd/yy") & "' and grnSeries='" & Replace(Convert.ToString(dr.Item("InvoiceSeries")), "'", "''") & "' And GRNNumber=" & Grnno & " And status<>1"
            Dim dtGift As DataTable = Util.GetDataSet4Query("select Productcode from GiftCardTrans where " & WhrClause, con, trans).Tables(0)
            If dtGift.Rows.Count = 0 Then Return True
            Return False
        Catch ex As Exception
            Return False
        End Try
    End Function


End Class
