Imports FennorenDataTransfer.DataTransfer
Imports System.IO.Path
Imports System.Data
Imports System.Text
Imports Fennoren
Imports System.Data.SqlClient
Imports FennorenDataTransfer
Imports FennorenDataTransfer.DataTransfer.TransferList
Imports FennorenDataTransfer.DataTransfer.ExportList
Imports FennorenDataTransfer.DataTransfer.BaseImportExport
Imports FennorenDataTransfer.DataTransfer.ExportTemplateList
Imports FennorenDataTransfer.DataTransfer.LookupClasses
Imports FennorenDataTransfer.DataTransfer.LookupLists
Imports Fennoren.Win.DShopaid.PrintSettings.ReaderClass
Imports FennorenDataTransfer.DataTransfer.TransactionTemplates
Imports System.Math
Imports FennorenDataTransfer.DataTransfer.TransactionTables
Imports FennorenDataTransfer.DataTransfer.TransactionTables.BillReturns
Imports FennorenDataTransfer.DataTransfer.TransactionTables.GoodsTransferOrders
Imports FennorenDataTransfer.DataTransfer.TransactionTables.GoodsTransferNotes
Imports FennorenDataTransfer.DataTransfer.TransactionTables.PayableInvoices
Imports FennorenDataTransfer.DataTransfer.TransactionTables.PurchaseOrders
Imports FennorenDataTransfer.DataTransfer.TransactionTables.ReceivableInvoices
Imports FennorenDataTransfer.DataTransfer.TransactionTables.SalesBills
Imports Fennoren.DShopaid
Imports DevExpress.XtraEditors
Imports System.Xml.XPath
Imports System.Text.RegularExpressions.Regex
Imports Fennoren.Win.DShopaid.Enums
Imports Fennoren.Exceptions
Imports Fennoren.Win.DShopaid.InwardCopies
Imports Fennoren.Win.DShopaid.InwardCopies.CustomInwards
Imports FennorenDataTransfer.DataTransfer.TransactionTables.ShelfLayouts
Imports FennorenDataTransfer.DataTransfer.TransactionTables.InventoryCounts
Imports FennorenDataTransfer.DataTransfer.TransactionTables.ManufacturingIssues
Imports FennorenDataTransfer.DataTransfer.TransactionTables.ManufacturingReceipts
Imports FennorenDataTransfer.DataTransfer.TransactionTables.ManufacturingReturns
Imports FennorenDataTransfer.DataTransfer.TransactionTables.ClpCardTrans
Imports Fennoren.Win.DShopaid.Reports
Imports Fennoren.Win.DShopaid.Billcopies
Imports Fennoren.win.DShopaid.Maintainence
Imports Fennoren.Win.DShopaid.InwardCopies.Util
Imports FennorenDataTransfer.DataTransfer.TransactionTables.ConsumedCoupons


Partial Public Class ImportExportUtil

#Region "Clp Card Trans Import"

    ''' <summary>
    ''' Imports each row of dt as a loyalty card transaction keyed by BatchDescription. Each row
    ''' runs in its own transaction and is committed before the next row starts. If a row fails,
    ''' the rows before it stay saved, the remaining rows are not imported, and the function
    ''' returns False. An empty table returns True without logging anything. Transdate is not
    ''' read here; TransDateTime is only passed on to the logs.
    ''' </summary>
    Private Function ClpCardTransImport(ByVal dt As DataTable, ByVal Transdate As String, ByVal con As IDbConnection, ByVal Trans As IDbTransaction, Optional ByVal TransDateTime As DateTime = Nothing) As Boolean
        ' Collects the names of columns missing from the file. Appends happen only while i is 0,
        ' so rows after the first never change it, and it is handed to WriteErrorDescription
        ' exactly once.
        Dim sb As New System.Text.StringBuilder
        ' This label tags both the missing-column entry written on the first row and the error
        ' entry written by the handler, so both entries for one import share it.
        Dim recordDesc As String = "CLPCardTran"
        ' The whole loop sits in this Try. An exception from any row that is not the not-found
        ' case lands in the single handler below, which ends the loop at that row.
        Try

            ' The caller's transaction is dropped here and is never committed or rolled back by
            ' this function. Because the parameter is ByVal, the caller's own variable still holds
            ' it. Clearing it first means that if BeginTransaction fails on the first row, the
            ' handler sees Nothing and skips the rollback.
            Trans = Nothing
            ' Rows are processed in table order, and each commits before the next is read. Two
            ' rows with batch B1 trace as follows: row 0 finds no record, builds a new one and
            ' commits it; row 1 then finds that record and overwrites every column it fills. The
            ' later row wins.
            For i As Integer = 0 To dt.Rows.Count - 1
                ' A fresh transaction is begun for every row and replaces the Trans argument.
                ' The lookup, the field assignments and the update for this row all run on it.
                Trans = con.BeginTransaction
                Dim dr As DataRow = dt.Rows(i)
                ' Both branches of the Try below assign this before any field is set, so a row
                ' never works on the previous row's object.
                Dim GenGr As Fennoren.DShopaid.Data4Sql.CLPCardTran
                ' Only CLPCardTranNotFoundException is caught here. That turns an unknown batch
                ' into a new record, while any other lookup error, such as a failed query, passes
                ' out of this block.
                Try
                    ' Doubling each single quote keeps the description inside the SQL literal,
                    ' so AB'12 is sent as 'AB''12'. Any exception other than not-found goes
                    ' straight to the outer handler and ends the import.
                    GenGr = New Fennoren.DShopaid.Data4Sql.CLPCardTran("BatchDescription = '" & Replace(dt.Rows(i)("BatchDescription").ToString(), "'", "''") & "'", con, Trans, False)
                Catch ex As CLPCardTranNotFoundException
                    ' The new record is built on the same connection and on this row's
                    ' transaction. Its insert at Update therefore commits or rolls back with the
                    ' rest of the row.
                    GenGr = New Fennoren.DShopaid.Data4Sql.CLPCardTran(con, Trans)
                    ' BatchDescription is assigned only on this branch. It is not among the
                    ' columns copied below, so a found record keeps the stored value that matched
                    ' the filter.
                    GenGr.BatchDescription = dt.Rows(i)("BatchDescription")
                End Try

                ' Every field below follows one rule. A present column with a non-null cell
                ' overwrites the property. A DBNull cell leaves the property as loaded, or at
                ' the new record's default. An absent column is named once in sb. Cells are
                ' assigned without explicit conversion, so a value that cannot convert to the
                ' property type throws and stops the import at this row.
                If dt.Columns.Contains("ProductCode") Then
                    ' The Contains test is repeated on every row even though its answer is the
                    ' same for all rows. Only the append to sb is limited to the first row.
                    If Not IsDBNull(dt.Rows(i).Item("ProductCode")) Then GenGr.ProductCode = dt.Rows(i).Item("ProductCode")
                Else
                    ' Every row has the same columns, so checking for absent columns on the
                    ' first row alone lists each one exactly once. Each name ends with a
                    ' comma: a table lacking Status and MRPValue yields "Status,MRPValue,".
                    If i = 0 Then sb.Append("ProductCode,")
                End If

                ' CLPCode and CLPCodeOriginal are read from separate columns. Setting one never
                ' fills the other, so a file with only CLPCode leaves CLPCodeOriginal as loaded.
                If dt.Columns.Contains("CLPCode") Then
                    If Not IsDBNull(dt.Rows(i).Item("CLPCode")) Then GenGr.CLPCode = dt.Rows(i).Item("CLPCode")
                Else
                    ' Names enter sb in the order these checks run, not in the file's column
                    ' order. A file lacking CLPCode and GRNDate yields "CLPCode,GRNDate," whatever
                    ' its layout.
                    If i = 0 Then sb.Append("CLPCode,")
                End If

                If dt.Columns.Contains("Status") Then
                    ' Status and IsActive are copied independently, and nothing here checks one
                    ' against the other.
                    If Not IsDBNull(dt.Rows(i).Item("Status")) Then GenGr.Status = dt.Rows(i).Item("Status")
                Else
                    If i = 0 Then sb.Append("Status,")
                End If

                If dt.Columns.Contains("IsActive") Then
                    ' A non-null cell here replaces the stored value either way, so an import can
                    ' switch an existing card's IsActive on or off.
                    If Not IsDBNull(dt.Rows(i).Item("IsActive")) Then GenGr.IsActive = dt.Rows(i).Item("IsActive")
                Else
                    If i = 0 Then sb.Append("IsActive,")
                End If

                If dt.Columns.Contains("CLPCodeOriginal") Then
                    If Not IsDBNull(dt.Rows(i).Item("CLPCodeOriginal")) Then GenGr.CLPCodeOriginal = dt.Rows(i).Item("CLPCodeOriginal")
                Else
                    If i = 0 Then sb.Append("CLPCodeOriginal,")
                End If

                If dt.Columns.Contains("CLPModifiedBy") Then
                    If Not IsDBNull(dt.Rows(i).Item("CLPModifiedBy")) Then GenGr.CLPModifiedBy = dt.Rows(i).Item("CLPModifiedBy")
                Else
                    If i = 0 Then sb.Append("CLPModifiedBy,")
                End If

                If dt.Columns.Contains("CLPModifiedDate") Then
                    ' The modified date is taken from the file as given. Nothing in this function
                    ' stamps the current time, so the saved value reflects the source, not when
                    ' the import ran.
                    If Not IsDBNull(dt.Rows(i).Item("CLPModifiedDate")) Then GenGr.CLPModifiedDate = dt.Rows(i).Item("CLPModifiedDate")
                Else
                    If i = 0 Then sb.Append("CLPModifiedDate,")
                End If

                If dt.Columns.Contains("TotalValueAccumulated") Then
                    ' Accumulated, redeemed, expired and available values are copied separately,
                    ' with no arithmetic linking them. For example, a file with
                    ' TotalValueAccumulated 100 and TotalValueRedeemed 30 but no ValueAvailable
                    ' column leaves ValueAvailable at its loaded value rather than 70.
                    If Not IsDBNull(dt.Rows(i).Item("TotalValueAccumulated")) Then GenGr.TotalValueAccumulated = dt.Rows(i).Item("TotalValueAccumulated")
                Else
                    If i = 0 Then sb.Append("TotalValueAccumulated,")
                End If

                If dt.Columns.Contains("TotalValueRedeemed") Then
                    If Not IsDBNull(dt.Rows(i).Item("TotalValueRedeemed")) Then GenGr.TotalValueRedeemed = dt.Rows(i).Item("TotalValueRedeemed")
                Else
                    If i = 0 Then sb.Append("TotalValueRedeemed,")
                End If

                If dt.Columns.Contains("TotalValueExpired") Then
                    If Not IsDBNull(dt.Rows(i).Item("TotalValueExpired")) Then GenGr.TotalValueExpired = dt.Rows(i).Item("TotalValueExpired")
                Else
                    If i = 0 Then sb.Append("TotalValueExpired,")
                End If

                If dt.Columns.Contains("ValueAvailable") Then
                    ' ValueAvailable is written straight from the cell. It is never derived from
                    ' the three totals above, even when all of them are present in the same row.
                    If Not IsDBNull(dt.Rows(i).Item("ValueAvailable")) Then GenGr.ValueAvailable = dt.Rows(i).Item("ValueAvailable")
                Else
                    If i = 0 Then sb.Append("ValueAvailable,")
                End If

                If dt.Columns.Contains("OldValueAvailable") Then
                    ' OldValueAvailable also comes from the file. It is not copied from the
                    ' record's ValueAvailable before that property is overwritten above.
                    If Not IsDBNull(dt.Rows(i).Item("OldValueAvailable")) Then GenGr.OldValueAvailable = dt.Rows(i).Item("OldValueAvailable")
                Else
                    If i = 0 Then sb.Append("OldValueAvailable,")
                End If

                If dt.Columns.Contains("ValidFrom") Then
                    ' ValidFrom, ValidUpTo, RedeemUpTo and RedeemOldPointsUpTo are not compared
                    ' with one another here. Each date is stored exactly as the file gives it.
                    If Not IsDBNull(dt.Rows(i).Item("ValidFrom")) Then GenGr.ValidFrom = dt.Rows(i).Item("ValidFrom")
                Else
                    If i = 0 Then sb.Append("ValidFrom,")
                End If

                If dt.Columns.Contains("ValidUpTo") Then
                    If Not IsDBNull(dt.Rows(i).Item("ValidUpTo")) Then GenGr.ValidUpTo = dt.Rows(i).Item("ValidUpTo")
                Else
                    If i = 0 Then sb.Append("ValidUpTo,")
                End If

                If dt.Columns.Contains("RedeemUpTo") Then
                    If Not IsDBNull(dt.Rows(i).Item("RedeemUpTo")) Then GenGr.RedeemUpTo = dt.Rows(i).Item("RedeemUpTo")
                Else
                    If i = 0 Then sb.Append("RedeemUpTo,")
                End If

                If dt.Columns.Contains("RedeemOldPointsUpTo") Then
                    If Not IsDBNull(dt.Rows(i).Item("RedeemOldPointsUpTo")) Then GenGr.RedeemOldPointsUpTo = dt.Rows(i).Item("RedeemOldPointsUpTo")
                Else
                    If i = 0 Then sb.Append("RedeemOldPointsUpTo,")
                End If

                If dt.Columns.Contains("GRNDate") Then
                    ' The five GRN fields are set one by one. If GRNNumber has a value but
                    ' GRNSeries is null, only the number changes, so the saved record mixes file
                    ' values with stored ones.
                    If Not IsDBNull(dt.Rows(i).Item("GRNDate")) Then GenGr.GRNDate = dt.Rows(i).Item("GRNDate")
                Else
                    If i = 0 Then sb.Append("GRNDate,")
                End If

                If dt.Columns.Contains("GRNSeries") Then
                    If Not IsDBNull(dt.Rows(i).Item("GRNSeries")) Then GenGr.GRNSeries = dt.Rows(i).Item("GRNSeries")
                Else
                    If i = 0 Then sb.Append("GRNSeries,")
                End If

                If dt.Columns.Contains("GRNNumber") Then
                    If Not IsDBNull(dt.Rows(i).Item("GRNNumber")) Then GenGr.GRNNumber = dt.Rows(i).Item("GRNNumber")
                Else
                    If i = 0 Then sb.Append("GRNNumber,")
                End If

                If dt.Columns.Contains("GRNStoreCode") Then
                    If Not IsDBNull(dt.Rows(i).Item("GRNStoreCode")) Then GenGr.GRNStoreCode = dt.Rows(i).Item("GRNStoreCode")
                Else
                    If i = 0 Then sb.Append("GRNStoreCode,")
                End If

                If dt.Columns.Contains("GRNUserName") Then
                    If Not IsDBNull(dt.Rows(i).Item("GRNUserName")) Then GenGr.GRNUserName = dt.Rows(i).Item("GRNUserName")
                Else
                    If i = 0 Then sb.Append("GRNUserName,")
                End If

                If dt.Columns.Contains("BillDate") Then
                    ' The bill group follows the same per-cell rule. A row can update BillNumber
                    ' while keeping the stored BillDate and BillSeries.
                    If Not IsDBNull(dt.Rows(i).Item("BillDate")) Then GenGr.BillDate = dt.Rows(i).Item("BillDate")
                Else
                    If i = 0 Then sb.Append("BillDate,")
                End If

                If dt.Columns.Contains("BillSeries") Then
                    If Not IsDBNull(dt.Rows(i).Item("BillSeries")) Then GenGr.BillSeries = dt.Rows(i).Item("BillSeries")
                Else
                    If i = 0 Then sb.Append("BillSeries,")
                End If

                If dt.Columns.Contains("BillNumber") Then
                    If Not IsDBNull(dt.Rows(i).Item("BillNumber")) Then GenGr.BillNumber = dt.Rows(i).Item("BillNumber")
                Else
                    If i = 0 Then sb.Append("BillNumber,")
                End If

                If dt.Columns.Contains("BillStoreCode") Then
                    If Not IsDBNull(dt.Rows(i).Item("BillStoreCode")) Then GenGr.BillStoreCode = dt.Rows(i).Item("BillStoreCode")
                Else
                    If i = 0 Then sb.Append("BillStoreCode,")
                End If

                If dt.Columns.Contains("BillTerminalNo") Then
                    ' BillTerminalNo is one of the cells passed through without explicit
                    ' conversion, so its stored type is set by the property rather than by the
                    ' file's column type.
                    If Not IsDBNull(dt.Rows(i).Item("BillTerminalNo")) Then GenGr.BillTerminalNo = dt.Rows(i).Item("BillTerminalNo")
                Else
                    If i = 0 Then sb.Append("BillTerminalNo,")
                End If

                If dt.Columns.Contains("BillUserName") Then
                    If Not IsDBNull(dt.Rows(i).Item("BillUserName")) Then GenGr.BillUserName = dt.Rows(i).Item("BillUserName")
                Else
                    If i = 0 Then sb.Append("BillUserName,")
                End If

                If dt.Columns.Contains("BillCustomerCode") Then
                    If Not IsDBNull(dt.Rows(i).Item("BillCustomerCode")) Then GenGr.BillCustomerCode = dt.Rows(i).Item("BillCustomerCode")
                Else
                    If i = 0 Then sb.Append("BillCustomerCode,")
                End If

                If dt.Columns.Contains("BillCustomerName") Then
                    If Not IsDBNull(dt.Rows(i).Item("BillCustomerName")) Then GenGr.BillCustomerName = dt.Rows(i).Item("BillCustomerName")
                Else
                    If i = 0 Then sb.Append("BillCustomerName,")
                End If

                If dt.Columns.Contains("LastAccumulatedBillDate") Then
                    ' The last-accumulated group reads date, series, number, store code, terminal
                    ' number and user name. It has no customer columns, unlike the bill, redeemed,
                    ' renewed and reissued groups.
                    If Not IsDBNull(dt.Rows(i).Item("LastAccumulatedBillDate")) Then GenGr.LastAccumulatedBillDate = dt.Rows(i).Item("LastAccumulatedBillDate")
                Else
                    If i = 0 Then sb.Append("LastAccumulatedBillDate,")
                End If

                If dt.Columns.Contains("LastAccumulatedBillSeries") Then
                    If Not IsDBNull(dt.Rows(i).Item("LastAccumulatedBillSeries")) Then GenGr.LastAccumulatedBillSeries = dt.Rows(i).Item("LastAccumulatedBillSeries")
                Else
                    If i = 0 Then sb.Append("LastAccumulatedBillSeries,")
                End If

                If dt.Columns.Contains("LastAccumulatedBillNumber") Then
                    If Not IsDBNull(dt.Rows(i).Item("LastAccumulatedBillNumber")) Then GenGr.LastAccumulatedBillNumber = dt.Rows(i).Item("LastAccumulatedBillNumber")
                Else
                    If i = 0 Then sb.Append("LastAccumulatedBillNumber,")
                End If

                If dt.Columns.Contains("LastAccumulatedBillStoreCode") Then
                    If Not IsDBNull(dt.Rows(i).Item("LastAccumulatedBillStoreCode")) Then GenGr.LastAccumulatedBillStoreCode = dt.Rows(i).Item("LastAccumulatedBillStoreCode")
                Else
                    If i = 0 Then sb.Append("LastAccumulatedBillStoreCode,")
                End If

                If dt.Columns.Contains("LastAccumulatedBillTerminalNo") Then
                    If Not IsDBNull(dt.Rows(i).Item("LastAccumulatedBillTerminalNo")) Then GenGr.LastAccumulatedBillTerminalNo = dt.Rows(i).Item("LastAccumulatedBillTerminalNo")
                Else
                    If i = 0 Then sb.Append("LastAccumulatedBillTerminalNo,")
                End If

                If dt.Columns.Contains("LastAccumulatedBillUserName") Then
                    If Not IsDBNull(dt.Rows(i).Item("LastAccumulatedBillUserName")) Then GenGr.LastAccumulatedBillUserName = dt.Rows(i).Item("LastAccumulatedBillUserName")
                Else
                    If i = 0 Then sb.Append("LastAccumulatedBillUserName,")
                End If

                ' The last-redeemed group reads the same six fields as the accumulated group plus
                ' customer code and customer name.
                If dt.Columns.Contains("LastRedeemedBillDate") Then
                    If Not IsDBNull(dt.Rows(i).Item("LastRedeemedBillDate")) Then GenGr.LastRedeemedBillDate = dt.Rows(i).Item("LastRedeemedBillDate")
                Else
                    If i = 0 Then sb.Append("LastRedeemedBillDate,")
                End If

                If dt.Columns.Contains("LastRedeemedBillSeries") Then
                    If Not IsDBNull(dt.Rows(i).Item("LastRedeemedBillSeries")) Then GenGr.LastRedeemedBillSeries = dt.Rows(i).Item("LastRedeemedBillSeries")
                Else
                    If i = 0 Then sb.Append("LastRedeemedBillSeries,")
                End If

                If dt.Columns.Contains("LastRedeemedBillNumber") Then
                    If Not IsDBNull(dt.Rows(i).Item("LastRedeemedBillNumber")) Then GenGr.LastRedeemedBillNumber = dt.Rows(i).Item("LastRedeemedBillNumber")
                Else
                    If i = 0 Then sb.Append("LastRedeemedBillNumber,")
                End If

                If dt.Columns.Contains("LastRedeemedBillStoreCode") Then
                    If Not IsDBNull(dt.Rows(i).Item("LastRedeemedBillStoreCode")) Then GenGr.LastRedeemedBillStoreCode = dt.Rows(i).Item("LastRedeemedBillStoreCode")
                Else
                    If i = 0 Then sb.Append("LastRedeemedBillStoreCode,")
                End If

                If dt.Columns.Contains("LastRedeemedBillTerminalNo") Then
                    If Not IsDBNull(dt.Rows(i).Item("LastRedeemedBillTerminalNo")) Then GenGr.LastRedeemedBillTerminalNo = dt.Rows(i).Item("LastRedeemedBillTerminalNo")
                Else
                    If i = 0 Then sb.Append("LastRedeemedBillTerminalNo,")
                End If

                If dt.Columns.Contains("LastRedeemedBillUserName") Then
                    If Not IsDBNull(dt.Rows(i).Item("LastRedeemedBillUserName")) Then GenGr.LastRedeemedBillUserName = dt.Rows(i).Item("LastRedeemedBillUserName")
                Else
                    If i = 0 Then sb.Append("LastRedeemedBillUserName,")
                End If

                If dt.Columns.Contains("LastRedeemedBillCustomerCode") Then
                    If Not IsDBNull(dt.Rows(i).Item("LastRedeemedBillCustomerCode")) Then GenGr.LastRedeemedBillCustomerCode = dt.Rows(i).Item("LastRedeemedBillCustomerCode")
                Else
                    If i = 0 Then sb.Append("LastRedeemedBillCustomerCode,")
                End If

                If dt.Columns.Contains("LastRedeemedBillCustomerName") Then
                    If Not IsDBNull(dt.Rows(i).Item("LastRedeemedBillCustomerName")) Then GenGr.LastRedeemedBillCustomerName = dt.Rows(i).Item("LastRedeemedBillCustomerName")
                Else
                    If i = 0 Then sb.Append("LastRedeemedBillCustomerName,")
                End If

                ' The last-renewed group reads date, series, number, store code, user name and the
                ' two customer fields, but no terminal number.
                If dt.Columns.Contains("LastRenewedBillDate") Then
                    If Not IsDBNull(dt.Rows(i).Item("LastRenewedBillDate")) Then GenGr.LastRenewedBillDate = dt.Rows(i).Item("LastRenewedBillDate")
                Else
                    If i = 0 Then sb.Append("LastRenewedBillDate,")
                End If

                If dt.Columns.Contains("LastRenewedBillSeries") Then
                    If Not IsDBNull(dt.Rows(i).Item("LastRenewedBillSeries")) Then GenGr.LastRenewedBillSeries = dt.Rows(i).Item("LastRenewedBillSeries")
                Else
                    If i = 0 Then sb.Append("LastRenewedBillSeries,")
                End If

                If dt.Columns.Contains("LastRenewedBillNumber") Then
                    If Not IsDBNull(dt.Rows(i).Item("LastRenewedBillNumber")) Then GenGr.LastRenewedBillNumber = dt.Rows(i).Item("LastRenewedBillNumber")
                Else
                    If i = 0 Then sb.Append("LastRenewedBillNumber,")
                End If

                If dt.Columns.Contains("LastRenewedBillStoreCode") Then
                    If Not IsDBNull(dt.Rows(i).Item("LastRenewedBillStoreCode")) Then GenGr.LastRenewedBillStoreCode = dt.Rows(i).Item("LastRenewedBillStoreCode")
                Else
                    If i = 0 Then sb.Append("LastRenewedBillStoreCode,")
                End If

                If dt.Columns.Contains("LastRenewedBillUserName") Then
                    If Not IsDBNull(dt.Rows(i).Item("LastRenewedBillUserName")) Then GenGr.LastRenewedBillUserName = dt.Rows(i).Item("LastRenewedBillUserName")
                Else
                    If i = 0 Then sb.Append("LastRenewedBillUserName,")
                End If

                If dt.Columns.Contains("LastRenewedBillCustomerCode") Then
                    If Not IsDBNull(dt.Rows(i).Item("LastRenewedBillCustomerCode")) Then GenGr.LastRenewedBillCustomerCode = dt.Rows(i).Item("LastRenewedBillCustomerCode")
                Else
                    If i = 0 Then sb.Append("LastRenewedBillCustomerCode,")
                End If

                If dt.Columns.Contains("LastRenewedBillCustomerName") Then
                    If Not IsDBNull(dt.Rows(i).Item("LastRenewedBillCustomerName")) Then GenGr.LastRenewedBillCustomerName = dt.Rows(i).Item("LastRenewedBillCustomerName")
                Else
                    If i = 0 Then sb.Append("LastRenewedBillCustomerName,")
                End If

                ' The reissued group has the same shape as the renewed group, plus
                ' ReissuedBillBatchDescription below.
                If dt.Columns.Contains("ReissuedBillDate") Then
                    If Not IsDBNull(dt.Rows(i).Item("ReissuedBillDate")) Then GenGr.ReissuedBillDate = dt.Rows(i).Item("ReissuedBillDate")
                Else
                    If i = 0 Then sb.Append("ReissuedBillDate,")
                End If

                If dt.Columns.Contains("ReissuedBillSeries") Then
                    If Not IsDBNull(dt.Rows(i).Item("ReissuedBillSeries")) Then GenGr.ReissuedBillSeries = dt.Rows(i).Item("ReissuedBillSeries")
                Else
                    If i = 0 Then sb.Append("ReissuedBillSeries,")
                End If

                If dt.Columns.Contains("ReissuedBillNumber") Then
                    If Not IsDBNull(dt.Rows(i).Item("ReissuedBillNumber")) Then GenGr.ReissuedBillNumber = dt.Rows(i).Item("ReissuedBillNumber")
                Else
                    If i = 0 Then sb.Append("ReissuedBillNumber,")
                End If

                If dt.Columns.Contains("ReissuedBillStoreCode") Then
                    If Not IsDBNull(dt.Rows(i).Item("ReissuedBillStoreCode")) Then GenGr.ReissuedBillStoreCode = dt.Rows(i).Item("ReissuedBillStoreCode")
                Else
                    If i = 0 Then sb.Append("ReissuedBillStoreCode,")
                End If

                If dt.Columns.Contains("ReissuedBillUserName") Then
                    If Not IsDBNull(dt.Rows(i).Item("ReissuedBillUserName")) Then GenGr.ReissuedBillUserName = dt.Rows(i).Item("ReissuedBillUserName")
                Else
                    If i = 0 Then sb.Append("ReissuedBillUserName,")
                End If

                If dt.Columns.Contains("ReissuedBillCustomerCode") Then
                    If Not IsDBNull(dt.Rows(i).Item("ReissuedBillCustomerCode")) Then GenGr.ReissuedBillCustomerCode = dt.Rows(i).Item("ReissuedBillCustomerCode")
                Else
                    If i = 0 Then sb.Append("ReissuedBillCustomerCode,")
                End If

                If dt.Columns.Contains("ReissuedBillCustomerName") Then
                    If Not IsDBNull(dt.Rows(i).Item("ReissuedBillCustomerName")) Then GenGr.ReissuedBillCustomerName = dt.Rows(i).Item("ReissuedBillCustomerName")
                Else
                    If i = 0 Then sb.Append("ReissuedBillCustomerName,")
                End If

                If dt.Columns.Contains("ReissuedBillBatchDescription") Then
                    ' ReissuedBillBatchDescription is stored as a plain value. Unlike
                    ' BatchDescription at the top, it is never used to look up another record.
                    If Not IsDBNull(dt.Rows(i).Item("ReissuedBillBatchDescription")) Then GenGr.ReissuedBillBatchDescription = dt.Rows(i).Item("ReissuedBillBatchDescription")
                Else
                    If i = 0 Then sb.Append("ReissuedBillBatchDescription,")
                End If

                If dt.Columns.Contains("PaidValue") Then
                    If Not IsDBNull(dt.Rows(i).Item("PaidValue")) Then GenGr.PaidValue = dt.Rows(i).Item("PaidValue")
                Else
                    If i = 0 Then sb.Append("PaidValue,")
                End If

                If dt.Columns.Contains("MRPValue") Then
                    ' MRPValue is the last column checked. The first-row log call must stay
                    ' directly below this block so that the list in sb is complete when it is
                    ' written.
                    If Not IsDBNull(dt.Rows(i).Item("MRPValue")) Then GenGr.MRPValue = dt.Rows(i).Item("MRPValue")
                Else
                    If i = 0 Then sb.Append("MRPValue,")
                End If

                ' Runs once, after every column check of the first row has filled sb, and is
                ' given that row's transaction. It must stay below the last check, or columns
                ' tested after it would go unreported.
                If i = 0 Then WriteErrorDescription(sb, recordDesc, con, Trans, TransDateTime)

                ' Update and Commit come after all assignments, so a row's fields are saved
                ' together. An exception in any assignment above skips both for that row.
                GenGr.Update()
                ' After this commit the connection has no open transaction, which lets the next
                ' iteration's BeginTransaction start a fresh one. Once committed, the row cannot
                ' be undone by the handler.
                Trans.Commit()


            Next i
            ' Reached only after every row has been updated and committed. An empty table also
            ' ends here.
            Return True
        Catch ex As Exception
            ' Trans is Nothing here only when the failure happened before the first
            ' BeginTransaction returned.
            If Trans IsNot Nothing Then
                ' Any rollback error is swallowed so that the log entry and message box below
                ' still run.
                Try
                    ' For a SqlTransaction, Connection becomes Nothing once the transaction has
                    ' been committed or rolled back. This check therefore skips Rollback on a
                    ' transaction that has already finished.
                    If Trans.Connection IsNot Nothing Then Trans.Rollback()
                Catch
                End Try
                ' Dispose runs whether or not Rollback did. The connection itself is neither
                ' closed nor disposed, so the caller still owns it.
                Trans.Dispose()
            End If
            ' The failure is logged as a Master error with no transaction passed. recordDesc
            ' labels this entry the same way it labels the missing-column log.
            UpdateErrorDescInSyncErrorLog(con, Nothing, ImportExportUtil.ErrorType.Master, recordDesc, Util.FormatErrorMessage(ex), TransDateTime)
            ' The user sees the formatted exception with an information icon. Nothing here
            ' retries the failing row.
            XtraMessageBox.Show("Error In ClpcardTrans Master Import - " & Util.FormatErrorMessage(ex), msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
            ' False tells the caller the import stopped early. Rows committed before the
            ' failing one are not undone.
            Return False
        End Try

    End Function

#End Region

End Class
