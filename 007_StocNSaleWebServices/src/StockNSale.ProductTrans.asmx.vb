Option Strict Off

Imports System.Web.Services
Imports System.Data
Imports System.IO
Imports System.IO.Compression
Imports Fennoren.DShopaid.Data4Sql
Imports System.Configuration

Partial Public Class StockNSale
    Inherits System.Web.Services.WebService

    ''' <summary>
    ''' Exposed as a web service operation. The byte array is turned back into XML text, and each
    ''' row of the first table in that XML is merged into a ProductTrans record. The record is
    ''' looked up by product code and month of statistics, and all rows are written under one
    ''' transaction. It returns "SUCCESS" after the commit, or "NORECSFOUND" when the first table
    ''' has no rows. Any failure surfaces as an ApplicationException whose message carries the last
    ''' progress marker reached.
    ''' </summary>
    <WebMethod()> _
    Public Function UpdateProductTrans(ByVal ServerIp As String, ByVal Databasename As String, ByVal bytInput() As Byte) As String
        ' One outer handler covers decoding, parsing, opening the connection and every row, so any
        ' failure below ends the whole call rather than just one row. The Finally block runs on
        ' every exit path, including the early NORECSFOUND return.
        Try

            Dim strInput As String
            Dim Dr As StringReader
            Dim ds As DataSet
            ' Reused for every row. Each iteration replaces it with either the record loaded for
            ' that row's key or a freshly constructed one, so no property values carry over from
            ' the previous row's object.
            Dim ProductTrans As Fennoren.DShopaid.Data4Sql.ProductTrans
            Dim intI As Integer

            ' The result of DeCompress must be XML text, because it goes straight to ReadXml. If
            ' DeCompress throws, the outer handler reports whatever ErrMess held before this
            ' method set its first marker, because ErrMess is not assigned until after parsing.
            strInput = DeCompress(bytInput)

            Dr = New StringReader(strInput)
            ds = New DataSet
            ' InferSchema builds tables and columns from the element names it finds and types
            ' every inferred column as text. That is why each value below goes through CInt, CDbl,
            ' CDate or CStr. If the XML holds no record elements, no table is created, and
            ' Tables(0) then throws into the outer handler.
            ds.ReadXml(Dr, XmlReadMode.InferSchema)

            ' ErrMess is a progress marker kept outside this method. It is overwritten at fixed
            ' points so that the exception message shows roughly how far processing got before
            ' something failed.
            ErrMess = "Line 485"
            ' An empty first table returns NORECSFOUND before any connection is opened or
            ' transaction started, so nothing is written to the database on that path.
            If ds.Tables(0).Rows.Count > 0 Then

                ' Databasename is not itself a connection string but a key into the application
                ' settings, and the value found under that key is what GetWebConnection receives.
                ' An unknown key makes AppSettings return Nothing, which is passed on unchanged.
                ModCon = GetWebConnection(ConfigurationManager.AppSettings.Item(Databasename))

                ModCon.Open()
                ' One transaction spans every row. The Commit after the loop is the only commit in
                ' this method, so if any row fails to convert or save, this method commits none of
                ' the batch. Trans is handed to every ProductTrans below together with ModCon.
                Trans = ModCon.BeginTransaction
                ' Rows are handled strictly in document order, one lookup and one Update each.
                ' Duplicate keys in the payload are not merged here; each duplicate row is looked
                ' up and saved in its own turn.
                For intI = 0 To ds.Tables(0).Rows.Count - 1
                    Try
                        ' The lookup filter is built as SQL text from the row's ProductCode and
                        ' Monthofstatistics values. Doubling each single quote keeps a value such
                        ' as AB'C inside its literal as 'AB''C'. Both columns must be present in
                        ' the payload, because this indexer has no Columns.Contains guard and a
                        ' missing column throws for the whole batch. DataTable column lookup falls
                        ' back to a case-insensitive match, so Monthofstatistics here and
                        ' MonthOfStatistics below reach the same column.
                        ProductTrans = New Fennoren.DShopaid.Data4Sql.ProductTrans("ProductCode = '" & Replace(ds.Tables(0).Rows(intI)("ProductCode").ToString(), "'", "''") & "' and Monthofstatistics='" & Replace(ds.Tables(0).Rows(intI)("Monthofstatistics").ToString(), "'", "''") & "'", ModCon, Trans, False)
                    Catch ex As Fennoren.DShopaid.ProductTransNotFoundException
                        ' Only the not-found exception leads to a new record. The fresh object is
                        ' given the same connection and transaction, and its properties are then
                        ' filled from the columns below. Any other exception from the lookup, such
                        ' as a database error, skips this branch and aborts the batch through the
                        ' outer handler.
                        ProductTrans = New Fennoren.DShopaid.Data4Sql.ProductTrans(ModCon, Trans)
                    End Try
                    ' Marker for the field-copy phase. It stays in effect until the next marker,
                    ' so a conversion failure anywhere in the following block reports this one.
                    ErrMess = "Line 505"
                    ' Every column below follows one rule: it is copied only when the payload has
                    ' the column and this row's value is not DBNull. A field left out of the XML,
                    ' or missing from this particular row (InferSchema gives DBNull for an element
                    ' that a row lacks), keeps the value the record was loaded with, so partial
                    ' rows update only what they carry. CInt rounds half to even, so "12.5"
                    ' becomes 12 and "13.5" becomes 14. Non-numeric text throws and fails the
                    ' whole batch.
                    If ds.Tables(0).Columns.Contains("ProductCode") Then
                        If Not IsDBNull(ds.Tables(0).Rows(intI)("ProductCode")) Then ProductTrans.ProductCode = CInt(ds.Tables(0).Rows(intI)("ProductCode"))
                    End If
                    If ds.Tables(0).Columns.Contains("MonthOfStatistics") Then
                        ' CDate parses the text using the server's current culture, so a date
                        ' written with the day first or the month first can be read differently on
                        ' servers with different settings. Unparseable text throws
                        ' InvalidCastException into the outer handler.
                        If Not IsDBNull(ds.Tables(0).Rows(intI)("MonthOfStatistics")) Then ProductTrans.MonthOfStatistics = CDate(ds.Tables(0).Rows(intI)("MonthOfStatistics"))
                    End If
                    If ds.Tables(0).Columns.Contains("OpeningStock") Then
                        ' Quantities, values and VAT amounts go through CDbl, which also reads the
                        ' text by the current culture. For example, "1234.50" gives 1234.5 where
                        ' the decimal separator is a period. Opening figures are stored as sent
                        ' and are not checked against any other figure here.
                        If Not IsDBNull(ds.Tables(0).Rows(intI)("OpeningStock")) Then ProductTrans.OpeningStock = CDbl(ds.Tables(0).Rows(intI)("OpeningStock"))
                    End If
                    If ds.Tables(0).Columns.Contains("OpeningStockValue") Then
                        If Not IsDBNull(ds.Tables(0).Rows(intI)("OpeningStockValue")) Then ProductTrans.OpeningStockValue = CDbl(ds.Tables(0).Rows(intI)("OpeningStockValue"))
                    End If
                    If ds.Tables(0).Columns.Contains("OpeningStockVAT") Then
                        If Not IsDBNull(ds.Tables(0).Rows(intI)("OpeningStockVAT")) Then ProductTrans.OpeningStockVAT = CDbl(ds.Tables(0).Rows(intI)("OpeningStockVAT"))
                    End If
                    ' Purchase figures arrive as quantity, value and VAT columns. Each one is
                    ' applied on its own, so a row can change the quantity while the stored value
                    ' and VAT stay untouched.
                    If ds.Tables(0).Columns.Contains("PurchaseQuantity") Then
                        If Not IsDBNull(ds.Tables(0).Rows(intI)("PurchaseQuantity")) Then ProductTrans.PurchaseQuantity = CDbl(ds.Tables(0).Rows(intI)("PurchaseQuantity"))
                    End If
                    If ds.Tables(0).Columns.Contains("PurchaseValue") Then
                        If Not IsDBNull(ds.Tables(0).Rows(intI)("PurchaseValue")) Then ProductTrans.PurchaseValue = CDbl(ds.Tables(0).Rows(intI)("PurchaseValue"))
                    End If
                    If ds.Tables(0).Columns.Contains("PurchaseVAT") Then
                        If Not IsDBNull(ds.Tables(0).Rows(intI)("PurchaseVAT")) Then ProductTrans.PurchaseVAT = CDbl(ds.Tables(0).Rows(intI)("PurchaseVAT"))
                    End If
                    ' Purchase returns are stored as sent. They are not subtracted from the
                    ' purchase figures above in this method.
                    If ds.Tables(0).Columns.Contains("PurchaseReturnQuantity") Then
                        If Not IsDBNull(ds.Tables(0).Rows(intI)("PurchaseReturnQuantity")) Then ProductTrans.PurchaseReturnQuantity = CDbl(ds.Tables(0).Rows(intI)("PurchaseReturnQuantity"))
                    End If
                    If ds.Tables(0).Columns.Contains("PurchaseReturnValue") Then
                        If Not IsDBNull(ds.Tables(0).Rows(intI)("PurchaseReturnValue")) Then ProductTrans.PurchaseReturnValue = CDbl(ds.Tables(0).Rows(intI)("PurchaseReturnValue"))
                    End If
                    If ds.Tables(0).Columns.Contains("PurchaseReturnVAT") Then
                        If Not IsDBNull(ds.Tables(0).Rows(intI)("PurchaseReturnVAT")) Then ProductTrans.PurchaseReturnVAT = CDbl(ds.Tables(0).Rows(intI)("PurchaseReturnVAT"))
                    End If
                    ' The WithoutReturn totals are separate columns, not derived here from
                    ' purchases minus returns. If a row sends 10 purchased and 2 returned but
                    ' omits the WithoutReturn columns, the stored WithoutReturn figures stay as
                    ' they were rather than becoming 8.
                    If ds.Tables(0).Columns.Contains("PurchaseQuantityWithoutReturn") Then
                        If Not IsDBNull(ds.Tables(0).Rows(intI)("PurchaseQuantityWithoutReturn")) Then ProductTrans.PurchaseQuantityWithoutReturn = CDbl(ds.Tables(0).Rows(intI)("PurchaseQuantityWithoutReturn"))
                    End If
                    If ds.Tables(0).Columns.Contains("PurchaseValueWithoutReturn") Then
                        If Not IsDBNull(ds.Tables(0).Rows(intI)("PurchaseValueWithoutReturn")) Then ProductTrans.PurchaseValueWithoutReturn = CDbl(ds.Tables(0).Rows(intI)("PurchaseValueWithoutReturn"))
                    End If
                    If ds.Tables(0).Columns.Contains("PurchaseVATWithoutReturn") Then
                        If Not IsDBNull(ds.Tables(0).Rows(intI)("PurchaseVATWithoutReturn")) Then ProductTrans.PurchaseVATWithoutReturn = CDbl(ds.Tables(0).Rows(intI)("PurchaseVATWithoutReturn"))
                    End If
                    ' Sale fields follow the same pattern as purchases, including separately sent
                    ' WithoutReturn totals. None of them is recomputed from the others in this
                    ' method.
                    If ds.Tables(0).Columns.Contains("SaleQuantity") Then
                        If Not IsDBNull(ds.Tables(0).Rows(intI)("SaleQuantity")) Then ProductTrans.SaleQuantity = CDbl(ds.Tables(0).Rows(intI)("SaleQuantity"))
                    End If
                    If ds.Tables(0).Columns.Contains("SaleValue") Then
                        If Not IsDBNull(ds.Tables(0).Rows(intI)("SaleValue")) Then ProductTrans.SaleValue = CDbl(ds.Tables(0).Rows(intI)("SaleValue"))
                    End If
                    If ds.Tables(0).Columns.Contains("SaleVAT") Then
                        If Not IsDBNull(ds.Tables(0).Rows(intI)("SaleVAT")) Then ProductTrans.SaleVAT = CDbl(ds.Tables(0).Rows(intI)("SaleVAT"))
                    End If
                    If ds.Tables(0).Columns.Contains("SaleReturnQuantity") Then
                        If Not IsDBNull(ds.Tables(0).Rows(intI)("SaleReturnQuantity")) Then ProductTrans.SaleReturnQuantity = CDbl(ds.Tables(0).Rows(intI)("SaleReturnQuantity"))
                    End If
                    If ds.Tables(0).Columns.Contains("SaleReturnValue") Then
                        If Not IsDBNull(ds.Tables(0).Rows(intI)("SaleReturnValue")) Then ProductTrans.SaleReturnValue = CDbl(ds.Tables(0).Rows(intI)("SaleReturnValue"))
                    End If
                    If ds.Tables(0).Columns.Contains("SaleReturnVAT") Then
                        If Not IsDBNull(ds.Tables(0).Rows(intI)("SaleReturnVAT")) Then ProductTrans.SaleReturnVAT = CDbl(ds.Tables(0).Rows(intI)("SaleReturnVAT"))
                    End If
                    If ds.Tables(0).Columns.Contains("SaleQuantityWithoutReturn") Then
                        If Not IsDBNull(ds.Tables(0).Rows(intI)("SaleQuantityWithoutReturn")) Then ProductTrans.SaleQuantityWithoutReturn = CDbl(ds.Tables(0).Rows(intI)("SaleQuantityWithoutReturn"))
                    End If
                    If ds.Tables(0).Columns.Contains("SaleValueWithoutReturn") Then
                        If Not IsDBNull(ds.Tables(0).Rows(intI)("SaleValueWithoutReturn")) Then ProductTrans.SaleValueWithoutReturn = CDbl(ds.Tables(0).Rows(intI)("SaleValueWithoutReturn"))
                    End If
                    If ds.Tables(0).Columns.Contains("SaleVATWithoutReturn") Then
                        If Not IsDBNull(ds.Tables(0).Rows(intI)("SaleVATWithoutReturn")) Then ProductTrans.SaleVATWithoutReturn = CDbl(ds.Tables(0).Rows(intI)("SaleVATWithoutReturn"))
                    End If
                    ' Adjustment quantity, value and VAT are copied independently. A row carrying
                    ' only AdjustmentQuantity leaves the stored adjustment value and VAT
                    ' unchanged.
                    If ds.Tables(0).Columns.Contains("AdjustmentQuantity") Then
                        If Not IsDBNull(ds.Tables(0).Rows(intI)("AdjustmentQuantity")) Then ProductTrans.AdjustmentQuantity = CDbl(ds.Tables(0).Rows(intI)("AdjustmentQuantity"))
                    End If
                    If ds.Tables(0).Columns.Contains("AdjustmentValue") Then
                        If Not IsDBNull(ds.Tables(0).Rows(intI)("AdjustmentValue")) Then ProductTrans.AdjustmentValue = CDbl(ds.Tables(0).Rows(intI)("AdjustmentValue"))
                    End If
                    ' Marker moved on partway through the copy, so a failure in the adjustment VAT
                    ' column or any later column up to the next marker reports this one instead of
                    ' the earlier marker.
                    ErrMess = "Line 531"
                    If ds.Tables(0).Columns.Contains("AdjustmentVAT") Then
                        If Not IsDBNull(ds.Tables(0).Rows(intI)("AdjustmentVAT")) Then ProductTrans.AdjustmentVAT = CDbl(ds.Tables(0).Rows(intI)("AdjustmentVAT"))
                    End If
                    ' TemporaryStock is taken as sent. Nothing in this method relates it to the
                    ' stock-in-hand or transfer figures.
                    If ds.Tables(0).Columns.Contains("TemporaryStock") Then
                        If Not IsDBNull(ds.Tables(0).Rows(intI)("TemporaryStock")) Then ProductTrans.TemporaryStock = CDbl(ds.Tables(0).Rows(intI)("TemporaryStock"))
                    End If
                    ' Transfer in and transfer out each come as quantity, value and VAT. As with
                    ' every other column, an omitted or null column keeps the stored figure.
                    If ds.Tables(0).Columns.Contains("TransferInQuantity") Then
                        If Not IsDBNull(ds.Tables(0).Rows(intI)("TransferInQuantity")) Then ProductTrans.TransferInQuantity = CDbl(ds.Tables(0).Rows(intI)("TransferInQuantity"))
                    End If
                    If ds.Tables(0).Columns.Contains("TransferInValue") Then
                        If Not IsDBNull(ds.Tables(0).Rows(intI)("TransferInValue")) Then ProductTrans.TransferInValue = CDbl(ds.Tables(0).Rows(intI)("TransferInValue"))
                    End If
                    If ds.Tables(0).Columns.Contains("TransferInVAT") Then
                        If Not IsDBNull(ds.Tables(0).Rows(intI)("TransferInVAT")) Then ProductTrans.TransferInVAT = CDbl(ds.Tables(0).Rows(intI)("TransferInVAT"))
                    End If
                    If ds.Tables(0).Columns.Contains("TransferOutQuantity") Then
                        If Not IsDBNull(ds.Tables(0).Rows(intI)("TransferOutQuantity")) Then ProductTrans.TransferOutQuantity = CDbl(ds.Tables(0).Rows(intI)("TransferOutQuantity"))
                    End If
                    If ds.Tables(0).Columns.Contains("TransferOutValue") Then
                        If Not IsDBNull(ds.Tables(0).Rows(intI)("TransferOutValue")) Then ProductTrans.TransferOutValue = CDbl(ds.Tables(0).Rows(intI)("TransferOutValue"))
                    End If
                    If ds.Tables(0).Columns.Contains("TransferOutVAT") Then
                        If Not IsDBNull(ds.Tables(0).Rows(intI)("TransferOutVAT")) Then ProductTrans.TransferOutVAT = CDbl(ds.Tables(0).Rows(intI)("TransferOutVAT"))
                    End If
                    ' DiscountStock is a single figure with no value or VAT companion in this
                    ' payload.
                    If ds.Tables(0).Columns.Contains("DiscountStock") Then
                        If Not IsDBNull(ds.Tables(0).Rows(intI)("DiscountStock")) Then ProductTrans.DiscountStock = CDbl(ds.Tables(0).Rows(intI)("DiscountStock"))
                    End If
                    ' The SalesDC columns and the plain DC columns further down are distinct
                    ' properties. Sending one set never fills the other.
                    If ds.Tables(0).Columns.Contains("SalesDCIssuedQuantity") Then
                        If Not IsDBNull(ds.Tables(0).Rows(intI)("SalesDCIssuedQuantity")) Then ProductTrans.SalesDCIssuedQuantity = CDbl(ds.Tables(0).Rows(intI)("SalesDCIssuedQuantity"))
                    End If
                    If ds.Tables(0).Columns.Contains("SalesDCIssuedValue") Then
                        If Not IsDBNull(ds.Tables(0).Rows(intI)("SalesDCIssuedValue")) Then ProductTrans.SalesDCIssuedValue = CDbl(ds.Tables(0).Rows(intI)("SalesDCIssuedValue"))
                    End If
                    If ds.Tables(0).Columns.Contains("SalesDCIssuedVAT") Then
                        If Not IsDBNull(ds.Tables(0).Rows(intI)("SalesDCIssuedVAT")) Then ProductTrans.SalesDCIssuedVAT = CDbl(ds.Tables(0).Rows(intI)("SalesDCIssuedVAT"))
                    End If
                    If ds.Tables(0).Columns.Contains("SalesDCReceivedQuantity") Then
                        If Not IsDBNull(ds.Tables(0).Rows(intI)("SalesDCReceivedQuantity")) Then ProductTrans.SalesDCReceivedQuantity = CDbl(ds.Tables(0).Rows(intI)("SalesDCReceivedQuantity"))
                    End If
                    If ds.Tables(0).Columns.Contains("SalesDCReceivedValue") Then
                        If Not IsDBNull(ds.Tables(0).Rows(intI)("SalesDCReceivedValue")) Then ProductTrans.SalesDCReceivedValue = CDbl(ds.Tables(0).Rows(intI)("SalesDCReceivedValue"))
                    End If
                    If ds.Tables(0).Columns.Contains("SalesDCReceivedVAT") Then
                        If Not IsDBNull(ds.Tables(0).Rows(intI)("SalesDCReceivedVAT")) Then ProductTrans.SalesDCReceivedVAT = CDbl(ds.Tables(0).Rows(intI)("SalesDCReceivedVAT"))
                    End If
                    ' DC issued and received figures follow the same quantity, value and VAT
                    ' pattern as the SalesDC block above.
                    If ds.Tables(0).Columns.Contains("DCIssuedQuantity") Then
                        If Not IsDBNull(ds.Tables(0).Rows(intI)("DCIssuedQuantity")) Then ProductTrans.DCIssuedQuantity = CDbl(ds.Tables(0).Rows(intI)("DCIssuedQuantity"))
                    End If
                    If ds.Tables(0).Columns.Contains("DCIssuedValue") Then
                        If Not IsDBNull(ds.Tables(0).Rows(intI)("DCIssuedValue")) Then ProductTrans.DCIssuedValue = CDbl(ds.Tables(0).Rows(intI)("DCIssuedValue"))
                    End If
                    If ds.Tables(0).Columns.Contains("DCIssuedVAT") Then
                        If Not IsDBNull(ds.Tables(0).Rows(intI)("DCIssuedVAT")) Then ProductTrans.DCIssuedVAT = CDbl(ds.Tables(0).Rows(intI)("DCIssuedVAT"))
                    End If
                    If ds.Tables(0).Columns.Contains("DCReceivedQuantity") Then
                        If Not IsDBNull(ds.Tables(0).Rows(intI)("DCReceivedQuantity")) Then ProductTrans.DCReceivedQuantity = CDbl(ds.Tables(0).Rows(intI)("DCReceivedQuantity"))
                    End If
                    If ds.Tables(0).Columns.Contains("DCReceivedValue") Then
                        If Not IsDBNull(ds.Tables(0).Rows(intI)("DCReceivedValue")) Then ProductTrans.DCReceivedValue = CDbl(ds.Tables(0).Rows(intI)("DCReceivedValue"))
                    End If
                    If ds.Tables(0).Columns.Contains("DCReceivedVAT") Then
                        If Not IsDBNull(ds.Tables(0).Rows(intI)("DCReceivedVAT")) Then ProductTrans.DCReceivedVAT = CDbl(ds.Tables(0).Rows(intI)("DCReceivedVAT"))
                    End If
                    If ds.Tables(0).Columns.Contains("DCTemporaryStock") Then
                        If Not IsDBNull(ds.Tables(0).Rows(intI)("DCTemporaryStock")) Then ProductTrans.DCTemporaryStock = CDbl(ds.Tables(0).Rows(intI)("DCTemporaryStock"))
                    End If
                    ' PendingPOCount is one of the few integer-typed fields, together with
                    ' ProductCode, SaleTransactionCount and PurchaseTransactionCount. CInt rounds
                    ' a fractional count such as "3.5" to 4, while the quantity fields keep
                    ' fractions through CDbl.
                    If ds.Tables(0).Columns.Contains("PendingPOCount") Then
                        If Not IsDBNull(ds.Tables(0).Rows(intI)("PendingPOCount")) Then ProductTrans.PendingPOCount = CInt(ds.Tables(0).Rows(intI)("PendingPOCount"))
                    End If
                    If ds.Tables(0).Columns.Contains("PendingPOQuantity") Then
                        If Not IsDBNull(ds.Tables(0).Rows(intI)("PendingPOQuantity")) Then ProductTrans.PendingPOQuantity = CDbl(ds.Tables(0).Rows(intI)("PendingPOQuantity"))
                    End If
                    ' The Last...Date and Last...Number columns come in pairs but are copied
                    ' independently. A row can move a date forward without sending its number,
                    ' leaving the stored number from the earlier document.
                    If ds.Tables(0).Columns.Contains("LastBillDate") Then
                        If Not IsDBNull(ds.Tables(0).Rows(intI)("LastBillDate")) Then ProductTrans.LastBillDate = CDate(ds.Tables(0).Rows(intI)("LastBillDate"))
                    End If
                    If ds.Tables(0).Columns.Contains("LastBillNumber") Then
                        ' CStr on an inferred text column returns the string as sent. Document
                        ' numbers therefore keep leading zeros, so "00042" stays "00042" rather
                        ' than becoming 42.
                        If Not IsDBNull(ds.Tables(0).Rows(intI)("LastBillNumber")) Then ProductTrans.LastBillNumber = CStr(ds.Tables(0).Rows(intI)("LastBillNumber"))
                    End If
                    If ds.Tables(0).Columns.Contains("LastSalesReturnDate") Then
                        If Not IsDBNull(ds.Tables(0).Rows(intI)("LastSalesReturnDate")) Then ProductTrans.LastSalesReturnDate = CDate(ds.Tables(0).Rows(intI)("LastSalesReturnDate"))
                    End If
                    If ds.Tables(0).Columns.Contains("LastSalesReturnNumber") Then
                        If Not IsDBNull(ds.Tables(0).Rows(intI)("LastSalesReturnNumber")) Then ProductTrans.LastSalesReturnNumber = CStr(ds.Tables(0).Rows(intI)("LastSalesReturnNumber"))
                    End If
                    ' Dates and numbers for received goods follow the same paired but independent
                    ' rule, with dates parsed by CDate under the current culture.
                    If ds.Tables(0).Columns.Contains("LastGRNDate") Then
                        If Not IsDBNull(ds.Tables(0).Rows(intI)("LastGRNDate")) Then ProductTrans.LastGRNDate = CDate(ds.Tables(0).Rows(intI)("LastGRNDate"))
                    End If
                    If ds.Tables(0).Columns.Contains("LastGRNNumber") Then
                        If Not IsDBNull(ds.Tables(0).Rows(intI)("LastGRNNumber")) Then ProductTrans.LastGRNNumber = CStr(ds.Tables(0).Rows(intI)("LastGRNNumber"))
                    End If
                    If ds.Tables(0).Columns.Contains("LastPurchaseReturnDate") Then
                        If Not IsDBNull(ds.Tables(0).Rows(intI)("LastPurchaseReturnDate")) Then ProductTrans.LastPurchaseReturnDate = CDate(ds.Tables(0).Rows(intI)("LastPurchaseReturnDate"))
                    End If
                    ' Marker for the remaining last-document columns. A bad date in any of the
                    ' pairs from here to the next marker reports this one.
                    ErrMess = "Line 563"
                    If ds.Tables(0).Columns.Contains("LastPurchaseReturnNumber") Then
                        If Not IsDBNull(ds.Tables(0).Rows(intI)("LastPurchaseReturnNumber")) Then ProductTrans.LastPurchaseReturnNumber = CStr(ds.Tables(0).Rows(intI)("LastPurchaseReturnNumber"))
                    End If
                    If ds.Tables(0).Columns.Contains("LastAdjustmentDate") Then
                        If Not IsDBNull(ds.Tables(0).Rows(intI)("LastAdjustmentDate")) Then ProductTrans.LastAdjustmentDate = CDate(ds.Tables(0).Rows(intI)("LastAdjustmentDate"))
                    End If
                    If ds.Tables(0).Columns.Contains("LastAdjustmentNumber") Then
                        If Not IsDBNull(ds.Tables(0).Rows(intI)("LastAdjustmentNumber")) Then ProductTrans.LastAdjustmentNumber = CStr(ds.Tables(0).Rows(intI)("LastAdjustmentNumber"))
                    End If
                    If ds.Tables(0).Columns.Contains("LastTransferInDate") Then
                        If Not IsDBNull(ds.Tables(0).Rows(intI)("LastTransferInDate")) Then ProductTrans.LastTransferInDate = CDate(ds.Tables(0).Rows(intI)("LastTransferInDate"))
                    End If
                    If ds.Tables(0).Columns.Contains("LastTransferInNumber") Then
                        If Not IsDBNull(ds.Tables(0).Rows(intI)("LastTransferInNumber")) Then ProductTrans.LastTransferInNumber = CStr(ds.Tables(0).Rows(intI)("LastTransferInNumber"))
                    End If
                    If ds.Tables(0).Columns.Contains("LastTransferOutDate") Then
                        If Not IsDBNull(ds.Tables(0).Rows(intI)("LastTransferOutDate")) Then ProductTrans.LastTransferOutDate = CDate(ds.Tables(0).Rows(intI)("LastTransferOutDate"))
                    End If
                    If ds.Tables(0).Columns.Contains("LastTransferOutNumber") Then
                        If Not IsDBNull(ds.Tables(0).Rows(intI)("LastTransferOutNumber")) Then ProductTrans.LastTransferOutNumber = CStr(ds.Tables(0).Rows(intI)("LastTransferOutNumber"))
                    End If
                    If ds.Tables(0).Columns.Contains("LastDCIssuedDate") Then
                        If Not IsDBNull(ds.Tables(0).Rows(intI)("LastDCIssuedDate")) Then ProductTrans.LastDCIssuedDate = CDate(ds.Tables(0).Rows(intI)("LastDCIssuedDate"))
                    End If
                    If ds.Tables(0).Columns.Contains("LastDCIssuedNumber") Then
                        If Not IsDBNull(ds.Tables(0).Rows(intI)("LastDCIssuedNumber")) Then ProductTrans.LastDCIssuedNumber = CStr(ds.Tables(0).Rows(intI)("LastDCIssuedNumber"))
                    End If
                    If ds.Tables(0).Columns.Contains("LastDCReceivedDate") Then
                        If Not IsDBNull(ds.Tables(0).Rows(intI)("LastDCReceivedDate")) Then ProductTrans.LastDCReceivedDate = CDate(ds.Tables(0).Rows(intI)("LastDCReceivedDate"))
                    End If
                    If ds.Tables(0).Columns.Contains("LastDCReceivedNumber") Then
                        If Not IsDBNull(ds.Tables(0).Rows(intI)("LastDCReceivedNumber")) Then ProductTrans.LastDCReceivedNumber = CStr(ds.Tables(0).Rows(intI)("LastDCReceivedNumber"))
                    End If
                    ' LastPODate and LastPONumber are set only from the payload. No value here is
                    ' compared with PendingPOCount or PendingPOQuantity.
                    If ds.Tables(0).Columns.Contains("LastPODate") Then
                        If Not IsDBNull(ds.Tables(0).Rows(intI)("LastPODate")) Then ProductTrans.LastPODate = CDate(ds.Tables(0).Rows(intI)("LastPODate"))
                    End If
                    If ds.Tables(0).Columns.Contains("LastPONumber") Then
                        If Not IsDBNull(ds.Tables(0).Rows(intI)("LastPONumber")) Then ProductTrans.LastPONumber = CStr(ds.Tables(0).Rows(intI)("LastPONumber"))
                    End If
                    ' Marker for the stock-position and valuation block that follows.
                    ErrMess = "Line 577"
                    If ds.Tables(0).Columns.Contains("ReplacementQty") Then
                        If Not IsDBNull(ds.Tables(0).Rows(intI)("ReplacementQty")) Then ProductTrans.ReplacementQty = CDbl(ds.Tables(0).Rows(intI)("ReplacementQty"))
                    End If
                    ' StockInHand is stored as sent. It is not calculated here from the opening,
                    ' purchase, sale, adjustment or transfer figures copied above, so an
                    ' inconsistent payload is saved unchanged.
                    If ds.Tables(0).Columns.Contains("StockInHand") Then
                        If Not IsDBNull(ds.Tables(0).Rows(intI)("StockInHand")) Then ProductTrans.StockInHand = CDbl(ds.Tables(0).Rows(intI)("StockInHand"))
                    End If
                    ' Stock valuations at cost, sale and purchase price each come as value and VAT
                    ' columns. Each column is independent of the others.
                    If ds.Tables(0).Columns.Contains("StockValueAtCostPrice") Then
                        If Not IsDBNull(ds.Tables(0).Rows(intI)("StockValueAtCostPrice")) Then ProductTrans.StockValueAtCostPrice = CDbl(ds.Tables(0).Rows(intI)("StockValueAtCostPrice"))
                    End If
                    If ds.Tables(0).Columns.Contains("StockVATAtCostPrice") Then
                        If Not IsDBNull(ds.Tables(0).Rows(intI)("StockVATAtCostPrice")) Then ProductTrans.StockVATAtCostPrice = CDbl(ds.Tables(0).Rows(intI)("StockVATAtCostPrice"))
                    End If
                    If ds.Tables(0).Columns.Contains("StockValueAtSalePrice") Then
                        If Not IsDBNull(ds.Tables(0).Rows(intI)("StockValueAtSalePrice")) Then ProductTrans.StockValueAtSalePrice = CDbl(ds.Tables(0).Rows(intI)("StockValueAtSalePrice"))
                    End If
                    If ds.Tables(0).Columns.Contains("StockVATAtSalePrice") Then
                        If Not IsDBNull(ds.Tables(0).Rows(intI)("StockVATAtSalePrice")) Then ProductTrans.StockVATAtSalePrice = CDbl(ds.Tables(0).Rows(intI)("StockVATAtSalePrice"))
                    End If
                    If ds.Tables(0).Columns.Contains("StockValueAtPurchasePrice") Then
                        If Not IsDBNull(ds.Tables(0).Rows(intI)("StockValueAtPurchasePrice")) Then ProductTrans.StockValueAtPurchasePrice = CDbl(ds.Tables(0).Rows(intI)("StockValueAtPurchasePrice"))
                    End If
                    If ds.Tables(0).Columns.Contains("StockVATAtPurchasePrice") Then
                        If Not IsDBNull(ds.Tables(0).Rows(intI)("StockVATAtPurchasePrice")) Then ProductTrans.StockVATAtPurchasePrice = CDbl(ds.Tables(0).Rows(intI)("StockVATAtPurchasePrice"))
                    End If
                    ' Transaction counts use CInt, so text such as "7" becomes 7, while
                    ' non-numeric text throws and fails the batch.
                    If ds.Tables(0).Columns.Contains("SaleTransactionCount") Then
                        If Not IsDBNull(ds.Tables(0).Rows(intI)("SaleTransactionCount")) Then ProductTrans.SaleTransactionCount = CInt(ds.Tables(0).Rows(intI)("SaleTransactionCount"))
                    End If
                    If ds.Tables(0).Columns.Contains("PurchaseTransactionCount") Then
                        If Not IsDBNull(ds.Tables(0).Rows(intI)("PurchaseTransactionCount")) Then ProductTrans.PurchaseTransactionCount = CInt(ds.Tables(0).Rows(intI)("PurchaseTransactionCount"))
                    End If
                    ' Free-stock figures are copied as sent. FreeStockInHand is not derived here
                    ' from opening, received and issued free stock.
                    If ds.Tables(0).Columns.Contains("OpeningFreeStock") Then
                        If Not IsDBNull(ds.Tables(0).Rows(intI)("OpeningFreeStock")) Then ProductTrans.OpeningFreeStock = CDbl(ds.Tables(0).Rows(intI)("OpeningFreeStock"))
                    End If
                    If ds.Tables(0).Columns.Contains("FreeStockReceivedOnPurchase") Then
                        If Not IsDBNull(ds.Tables(0).Rows(intI)("FreeStockReceivedOnPurchase")) Then ProductTrans.FreeStockReceivedOnPurchase = CDbl(ds.Tables(0).Rows(intI)("FreeStockReceivedOnPurchase"))
                    End If
                    If ds.Tables(0).Columns.Contains("FreeStockIssuedOnSale") Then
                        If Not IsDBNull(ds.Tables(0).Rows(intI)("FreeStockIssuedOnSale")) Then ProductTrans.FreeStockIssuedOnSale = CDbl(ds.Tables(0).Rows(intI)("FreeStockIssuedOnSale"))
                    End If
                    If ds.Tables(0).Columns.Contains("FreeStockInHand") Then
                        If Not IsDBNull(ds.Tables(0).Rows(intI)("FreeStockInHand")) Then ProductTrans.FreeStockInHand = CDbl(ds.Tables(0).Rows(intI)("FreeStockInHand"))
                    End If
                    If ds.Tables(0).Columns.Contains("StockIssued") Then
                        If Not IsDBNull(ds.Tables(0).Rows(intI)("StockIssued")) Then ProductTrans.StockIssued = CDbl(ds.Tables(0).Rows(intI)("StockIssued"))
                    End If
                    ' Marker for the receipt, sales-DC last-document and discount-stock columns
                    ' that follow.
                    ErrMess = "Line 593"
                    If ds.Tables(0).Columns.Contains("Receipt") Then
                        If Not IsDBNull(ds.Tables(0).Rows(intI)("Receipt")) Then ProductTrans.Receipt = CDbl(ds.Tables(0).Rows(intI)("Receipt"))
                    End If
                    ' These sales-DC date and number pairs are separate properties from the DC
                    ' pairs copied earlier. Each pair is copied independently.
                    If ds.Tables(0).Columns.Contains("LastSalesDCReceivedDate") Then
                        If Not IsDBNull(ds.Tables(0).Rows(intI)("LastSalesDCReceivedDate")) Then ProductTrans.LastSalesDCReceivedDate = CDate(ds.Tables(0).Rows(intI)("LastSalesDCReceivedDate"))
                    End If
                    If ds.Tables(0).Columns.Contains("LastSalesDCReceivedNumber") Then
                        If Not IsDBNull(ds.Tables(0).Rows(intI)("LastSalesDCReceivedNumber")) Then ProductTrans.LastSalesDCReceivedNumber = CStr(ds.Tables(0).Rows(intI)("LastSalesDCReceivedNumber"))
                    End If
                    If ds.Tables(0).Columns.Contains("LastSalesDCIssuedDate") Then
                        If Not IsDBNull(ds.Tables(0).Rows(intI)("LastSalesDCIssuedDate")) Then ProductTrans.LastSalesDCIssuedDate = CDate(ds.Tables(0).Rows(intI)("LastSalesDCIssuedDate"))
                    End If
                    If ds.Tables(0).Columns.Contains("LastSalesDCIssuedNumber") Then
                        If Not IsDBNull(ds.Tables(0).Rows(intI)("LastSalesDCIssuedNumber")) Then ProductTrans.LastSalesDCIssuedNumber = CStr(ds.Tables(0).Rows(intI)("LastSalesDCIssuedNumber"))
                    End If
                    ' Opening discount stock and its purchase and sales movements are copied
                    ' independently. None of them is checked against the DiscountStock figure set
                    ' above.
                    If ds.Tables(0).Columns.Contains("OpeningDiscountStock") Then
                        If Not IsDBNull(ds.Tables(0).Rows(intI)("OpeningDiscountStock")) Then ProductTrans.OpeningDiscountStock = CDbl(ds.Tables(0).Rows(intI)("OpeningDiscountStock"))
                    End If
                    If ds.Tables(0).Columns.Contains("DiscountStockPurchase") Then
                        If Not IsDBNull(ds.Tables(0).Rows(intI)("DiscountStockPurchase")) Then ProductTrans.DiscountStockPurchase = CDbl(ds.Tables(0).Rows(intI)("DiscountStockPurchase"))
                    End If
                    If ds.Tables(0).Columns.Contains("DiscountStockSales") Then
                        If Not IsDBNull(ds.Tables(0).Rows(intI)("DiscountStockSales")) Then ProductTrans.DiscountStockSales = CDbl(ds.Tables(0).Rows(intI)("DiscountStockSales"))
                    End If
                    ' Van stock received and issued are stored as sent. Neither is netted against
                    ' the other here.
                    If ds.Tables(0).Columns.Contains("VanStockReceived") Then
                        If Not IsDBNull(ds.Tables(0).Rows(intI)("VanStockReceived")) Then ProductTrans.VanStockReceived = CDbl(ds.Tables(0).Rows(intI)("VanStockReceived"))
                    End If
                    If ds.Tables(0).Columns.Contains("VanStockIssued") Then
                        If Not IsDBNull(ds.Tables(0).Rows(intI)("VanStockIssued")) Then ProductTrans.VanStockIssued = CDbl(ds.Tables(0).Rows(intI)("VanStockIssued"))
                    End If
                    ' Opening stock at purchase price comes as value and VAT columns. They are
                    ' separate from the OpeningStockValue and OpeningStockVAT columns copied
                    ' earlier.
                    If ds.Tables(0).Columns.Contains("OpeningStockValueAtPurchase") Then
                        If Not IsDBNull(ds.Tables(0).Rows(intI)("OpeningStockValueAtPurchase")) Then ProductTrans.OpeningStockValueAtPurchase = CDbl(ds.Tables(0).Rows(intI)("OpeningStockValueAtPurchase"))
                    End If
                    If ds.Tables(0).Columns.Contains("OpeningStockVATAtPurchase") Then
                        If Not IsDBNull(ds.Tables(0).Rows(intI)("OpeningStockVATAtPurchase")) Then ProductTrans.OpeningStockVATAtPurchase = CDbl(ds.Tables(0).Rows(intI)("OpeningStockVATAtPurchase"))
                    End If
                    ' Marker for the cost-of-sales and temporary-stock columns.
                    ErrMess = "Line 606"
                    ' CostOfSales is accepted from the payload rather than computed from sale
                    ' quantities and cost figures in this method.
                    If ds.Tables(0).Columns.Contains("CostOfSales") Then
                        If Not IsDBNull(ds.Tables(0).Rows(intI)("CostOfSales")) Then ProductTrans.CostOfSales = CDbl(ds.Tables(0).Rows(intI)("CostOfSales"))
                    End If
                    ' Pending transit quantity and the temporary free, discount and stock-value
                    ' figures are plain CDbl copies under the same presence and DBNull rule.
                    If ds.Tables(0).Columns.Contains("PendingTransitQty") Then
                        If Not IsDBNull(ds.Tables(0).Rows(intI)("PendingTransitQty")) Then ProductTrans.PendingTransitQty = CDbl(ds.Tables(0).Rows(intI)("PendingTransitQty"))
                    End If
                    If ds.Tables(0).Columns.Contains("TempFreeStock") Then
                        If Not IsDBNull(ds.Tables(0).Rows(intI)("TempFreeStock")) Then ProductTrans.TempFreeStock = CDbl(ds.Tables(0).Rows(intI)("TempFreeStock"))
                    End If
                    If ds.Tables(0).Columns.Contains("TempDisStock") Then
                        If Not IsDBNull(ds.Tables(0).Rows(intI)("TempDisStock")) Then ProductTrans.TempDisStock = CDbl(ds.Tables(0).Rows(intI)("TempDisStock"))
                    End If
                    If ds.Tables(0).Columns.Contains("TemporaryStockValue") Then
                        If Not IsDBNull(ds.Tables(0).Rows(intI)("TemporaryStockValue")) Then ProductTrans.TemporaryStockValue = CDbl(ds.Tables(0).Rows(intI)("TemporaryStockValue"))
                    End If
                    ' Marker for the final group of columns before the save.
                    ErrMess = "Line 612"
                    ' Institute and substockist sales each come as quantity, value and VAT. The
                    ' VAT column names are spelled "Vat" here, and the case-insensitive column
                    ' lookup still finds a payload column spelled "VAT".
                    If ds.Tables(0).Columns.Contains("InstituteSalesQty") Then
                        If Not IsDBNull(ds.Tables(0).Rows(intI)("InstituteSalesQty")) Then ProductTrans.InstituteSalesQty = CDbl(ds.Tables(0).Rows(intI)("InstituteSalesQty"))
                    End If
                    If ds.Tables(0).Columns.Contains("InstituteSalesValue") Then
                        If Not IsDBNull(ds.Tables(0).Rows(intI)("InstituteSalesValue")) Then ProductTrans.InstituteSalesValue = CDbl(ds.Tables(0).Rows(intI)("InstituteSalesValue"))
                    End If
                    If ds.Tables(0).Columns.Contains("InstituteSalesVat") Then
                        If Not IsDBNull(ds.Tables(0).Rows(intI)("InstituteSalesVat")) Then ProductTrans.InstituteSalesVat = CDbl(ds.Tables(0).Rows(intI)("InstituteSalesVat"))
                    End If
                    If ds.Tables(0).Columns.Contains("SubstockistSalesQty") Then
                        If Not IsDBNull(ds.Tables(0).Rows(intI)("SubstockistSalesQty")) Then ProductTrans.SubstockistSalesQty = CDbl(ds.Tables(0).Rows(intI)("SubstockistSalesQty"))
                    End If
                    If ds.Tables(0).Columns.Contains("SubstockistSalesValue") Then
                        If Not IsDBNull(ds.Tables(0).Rows(intI)("SubstockistSalesValue")) Then ProductTrans.SubstockistSalesValue = CDbl(ds.Tables(0).Rows(intI)("SubstockistSalesValue"))
                    End If
                    If ds.Tables(0).Columns.Contains("SubstockistSalesVat") Then
                        If Not IsDBNull(ds.Tables(0).Rows(intI)("SubstockistSalesVat")) Then ProductTrans.SubstockistSalesVat = CDbl(ds.Tables(0).Rows(intI)("SubstockistSalesVat"))
                    End If
                    ' LastPoQty is a quantity read with CDbl. It is independent of the LastPODate
                    ' and LastPONumber pair copied earlier.
                    If ds.Tables(0).Columns.Contains("LastPoQty") Then
                        If Not IsDBNull(ds.Tables(0).Rows(intI)("LastPoQty")) Then ProductTrans.LastPoQty = CDbl(ds.Tables(0).Rows(intI)("LastPoQty"))
                    End If
                    ' Replacement values and PurchaseReplacementQty are separate from
                    ' ReplacementQty copied earlier. Each is updated only when its own column
                    ' arrives with a value.
                    If ds.Tables(0).Columns.Contains("SalesReplacementValue") Then
                        If Not IsDBNull(ds.Tables(0).Rows(intI)("SalesReplacementValue")) Then ProductTrans.SalesReplacementValue = CDbl(ds.Tables(0).Rows(intI)("SalesReplacementValue"))
                    End If
                    If ds.Tables(0).Columns.Contains("PurchaseReplacementValue") Then
                        If Not IsDBNull(ds.Tables(0).Rows(intI)("PurchaseReplacementValue")) Then ProductTrans.PurchaseReplacementValue = CDbl(ds.Tables(0).Rows(intI)("PurchaseReplacementValue"))
                    End If
                    If ds.Tables(0).Columns.Contains("LastAdjustmentQuantity") Then
                        If Not IsDBNull(ds.Tables(0).Rows(intI)("LastAdjustmentQuantity")) Then ProductTrans.LastAdjustmentQuantity = CDbl(ds.Tables(0).Rows(intI)("LastAdjustmentQuantity"))
                    End If
                    ' LastStockAdjUser is stored as the text sent by the caller, through CStr. It
                    ' is not taken from the web request.
                    If ds.Tables(0).Columns.Contains("LastStockAdjUser") Then
                        If Not IsDBNull(ds.Tables(0).Rows(intI)("LastStockAdjUser")) Then ProductTrans.LastStockAdjUser = CStr(ds.Tables(0).Rows(intI)("LastStockAdjUser"))
                    End If
                    If ds.Tables(0).Columns.Contains("PurchaseReplacementQty") Then
                        If Not IsDBNull(ds.Tables(0).Rows(intI)("PurchaseReplacementQty")) Then ProductTrans.PurchaseReplacementQty = CDbl(ds.Tables(0).Rows(intI)("PurchaseReplacementQty"))
                    End If
                    ' Issued and receipt quantities and values are separate properties from the
                    ' StockIssued and Receipt figures copied earlier.
                    If ds.Tables(0).Columns.Contains("IssuedQuantity") Then
                        If Not IsDBNull(ds.Tables(0).Rows(intI)("IssuedQuantity")) Then ProductTrans.IssuedQuantity = CDbl(ds.Tables(0).Rows(intI)("IssuedQuantity"))
                    End If
                    If ds.Tables(0).Columns.Contains("IssuedValue") Then
                        If Not IsDBNull(ds.Tables(0).Rows(intI)("IssuedValue")) Then ProductTrans.IssuedValue = CDbl(ds.Tables(0).Rows(intI)("IssuedValue"))
                    End If
                    If ds.Tables(0).Columns.Contains("ReceiptQuantity") Then
                        If Not IsDBNull(ds.Tables(0).Rows(intI)("ReceiptQuantity")) Then ProductTrans.ReceiptQuantity = CDbl(ds.Tables(0).Rows(intI)("ReceiptQuantity"))
                    End If
                    If ds.Tables(0).Columns.Contains("ReceiptValue") Then
                        If Not IsDBNull(ds.Tables(0).Rows(intI)("ReceiptValue")) Then ProductTrans.ReceiptValue = CDbl(ds.Tables(0).Rows(intI)("ReceiptValue"))
                    End If

                    ' Marker for the save. An exception thrown by Update reports this marker,
                    ' which separates write failures from conversion failures.
                    ErrMess = "Line 630"
                    ' Saves the object loaded or created for this row. It was given ModCon and
                    ' Trans when it was constructed, and this method commits nothing until the
                    ' Commit after the loop.
                    ProductTrans.Update()
                    ' Marker for the gap between one row's Update and the next row's lookup. A
                    ' lookup failure on the first row reports the marker set before the loop,
                    ' while a failure on any later row's lookup reports this one.
                    ErrMess = "Line 632"
                Next
                ' Reached only after every row has converted and saved. A single bad row anywhere,
                ' even the last one, prevents this commit.
                Trans.Commit()
                ' The Finally block still runs after this return and disposes the connection.
                Return "SUCCESS"
            Else
                ' Signals an empty first table. It is distinct from a failure, which is thrown
                ' rather than returned.
                Return "NORECSFOUND"
            End If
        Catch ex As Exception
            ' Only the original message text survives, joined as message, " After ", the current
            ' marker and the method name. For example, a bad number in a purchase column gives the
            ' conversion message, then " After ", then the field-copy marker. The original
            ' exception is not attached as an inner exception, so its type and stack trace do not
            ' reach callers.
            Throw New ApplicationException(ex.Message & " After " & ErrMess & " UpdateProductTrans()")
        Finally
            ' Runs on success, on NORECSFOUND and on failure. On the failure path Commit was never
            ' called, so the open transaction goes away with the disposed connection. ModCon is
            ' not declared in this method, so the Nothing check also covers calls that returned
            ' before assigning it.
            If ModCon IsNot Nothing Then ModCon.Dispose()
        End Try
    End Function

End Class
