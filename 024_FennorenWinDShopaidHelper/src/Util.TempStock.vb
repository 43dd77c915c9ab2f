' Builds SQL Server connections and parameters. It also records stock adjustments against a batch
' as new numbered documents in the series for transaction id 17 on terminal 1. Both adjustment
' functions follow one path: take the next number from the terminal's series, load the batch, fill
' a ProductSaleInformation row from the batch plus any caller overrides, add its value to the
' product's monthly ProductTrans row, save both rows, then store the used number back into the
' series. Every read and write goes through the caller's connection and transaction, so committing
' or rolling back is left to the caller.
Imports System.Data.SqlClient
Imports System.Data
Imports System.math
Imports Fennoren.win.DShopaid.Maintainence
Imports Fennoren.DShopaid
Imports Fennoren.src.Win.DShopaid.BackDatedLog
Imports Fennoren.DShopaid.Data4Sql

Partial Public Class Util

    ''' <summary>
    ''' Returns a new SqlConnection typed as IDbConnection without opening it; the caller opens and
    ''' disposes it.
    ''' </summary>
    Public Shared Function GetConnection4SpecificServer(ByVal ServerName As String, ByVal DbName As String, ByVal username As String, ByVal Password As String) As IDbConnection

        Return New SqlConnection(GetConnectionString4SpecificServer(ServerName, DbName, username, Password))
    End Function

    Public Shared Function GetConnectionString4SpecificServer(ByVal ServerName As String, ByVal DataBaseName As String, ByVal Username As String, ByVal Password As String) As String
        Dim con As System.Data.Common.DbConnection
        Dim fd As String
        Dim ProviderName As String
        ' The server name fills both workstation id and data source. Connection Timeout is in
        ' seconds, so 10000 lets a connect attempt wait close to three hours.
        ' MultipleActiveResultSets lets several readers stay open on one connection at once.
        Return "workstation id=" & ServerName & "; packet size=4096; user id=" & Username & "; password=" & Password & "; data source=" & ServerName & "; persist security info=False; initial catalog=" & DataBaseName & "; Connection Timeout=10000; MultipleActiveResultSets=True"

    End Function

    ''' <summary>
    ''' Hands out a SqlParameter behind IDataParameter, so callers building commands work against
    ''' the interface.
    ''' </summary>
    Public Shared Function GetParameter() As IDataParameter
        Return New SqlParameter
    End Function

    ''' <summary>
    ''' Returns a default-initialised SqlDateTime, boxed as Object, rather than a CLR Date.
    ''' </summary>
    Public Shared Function GetNullDate() As Object
        Dim d As SqlTypes.SqlDateTime
        Return d
    End Function

    ''' <summary>
    ''' Adds Qty of batch Bcode to temporary stock as a numbered adjustment document and returns
    ''' that document's number. Unlike UpdateTempStock, it keeps ModificationCount as passed and
    ''' writes no back-dated log. A GrnDate of #1/1/2001#, the default, means the current date is
    ''' used.
    ''' </summary>
    Public Shared Function UpdateTempStockNoScope(ByVal Bcode As Long, ByVal Qty As Double, ByVal RefNo As String, _
                                                  ByVal RefrenceDate As Date, ByVal AdjustmentMode As String, _
                                                  ByVal Con As IDbConnection, ByVal Trans As IDbTransaction, _
                                   Optional ByVal PPrice As Double = 0, Optional ByVal PtaxCode As Short = 0, _
                                   Optional ByVal SPrice As Double = 0, Optional ByVal StaxCode As Short = 0, _
                                   Optional ByVal MRP As Double = 0, _
                                   Optional ByVal AdjustmentType As String = "", Optional ByVal GrnDate As Date = #1/1/2001#, Optional ByVal ModificationCount As Integer = 0)
        Dim B As Batch
        Dim t As Short
        Dim count As Long
        Dim lastbillno As Long
        Dim GNumberSeries As NumberSeries
        Dim pst As ProductSaleInformation
        Dim PT As ProductTrans
        Dim i As Long
        Dim statisticsdate As Date
        Dim ST As NumberSeries4Terminal
        Dim description, strCriteria As String

        Try

            GNumberSeries = New NumberSeries("TransId=17", Con, Trans, False)
            ST = New NumberSeries4Terminal(Con, Trans)
            ' The next number is the last stored code for terminal 1 in this series plus one. It
            ' is only written back to the series at the end, after both rows are saved.
            lastbillno = NumberSeries4Terminal.GetLastCode(Con, Trans, "TerminalNo=1 and SeriesName='" & GNumberSeries.SeriesName & "'") + 1

            B = New Batch("BatchCode=" & Bcode, Con, Trans, False, True)
            pst = New ProductSaleInformation(Con, Trans)
            pst.SeriesTransID = 17
            pst.Terminalnumber = 1
            pst.Productcode = B.ProductCode
            ' The document number is the series name, the literal "01" and the bill number padded
            ' to six digits. For example, last code 41 gives 42, and series name S yields
            ' "S01000042"; the same string is returned at the end.
            pst.BNumber = GNumberSeries.SeriesName & "01" & Format(Val(lastbillno), "000000")
            pst.ReferenceNumber = RefNo
            pst.ReferenceDate = RefrenceDate
            pst.BillNumber = Val(lastbillno)
            pst.SeriesName = GNumberSeries.SeriesName
            pst.AdjustmentMode = AdjustmentMode
            ' The default sentinel date selects the current date from GetDate; any other GrnDate
            ' both dates the document and picks its statistics month.
            If GrnDate = #1/1/2001# Then
                ' Formatting to dd/MM/yy and converting back drops the time of day, keeping only
                ' the date.
                pst.Transactiondate = CDate(Format(GetDate(Nothing, Nothing, ""), "dd/MM/yy"))
                pst.Transactiontime = GetDateTime(Nothing, Nothing)
                ' ProductTrans rows are keyed per product per month, with MonthofStatistics as the
                ' first day of that month in MM/01/yy form.
                description = "ProductCode=" & Val(B.ProductCode) & " and MonthofStatistics='" & Format(GetDate(Nothing, Nothing, ""), "MM/01/yy") & _
                             "'"
                Try
                    PT = New ProductTrans(description, Con, Trans, True)
                Catch r As ProductTransNotFoundException
                    ' When the month's row does not exist yet, it is created and then reloaded, so
                    ' PT is always set before its value is changed below.
                    CreateProductTrans(GetDate(Nothing, Nothing, ""), Val(B.ProductCode), Con, Trans, Nothing, True)
                    PT = New ProductTrans(description, Con, Trans, True)
                End Try
            Else
                pst.Transactiondate = CDate(Format(GrnDate, "dd/MM/yy"))
                pst.Transactiontime = GetDateTime(Nothing, Nothing)
                description = "ProductCode=" & Val(B.ProductCode) & " and MonthofStatistics='" & Format(GrnDate, "MM/01/yy") & _
                                "'"
                Try
                    PT = New ProductTrans(description, Con, Trans, True)
                Catch r As ProductTransNotFoundException
                    CreateProductTrans(GrnDate, Val(B.ProductCode), Con, Trans, Nothing, True)
                    PT = New ProductTrans(description, Con, Trans, True)
                End Try
            End If

            pst.Quantity = Qty
            pst.Batchcode = Bcode
            pst.Batchdescription = B.BatchDescription
            ' Each price, tax code or MRP argument overrides the batch value only when nonzero, so
            ' an explicit zero cannot be recorded and the batch's value is used instead.
            If Not PPrice = 0 Then
                pst.PurchasePrice = PPrice
            Else
                pst.PurchasePrice = B.PurchasePrice
            End If

            If Not PtaxCode = 0 Then
                pst.PurchaseTaxCode = PtaxCode
            Else
                pst.PurchaseTaxCode = B.PurchaseTaxCode
            End If

            If Not SPrice = 0 Then
                pst.Rate = SPrice
            Else
                pst.Rate = B.SalePrice
            End If

            If Not StaxCode = 0 Then
                pst.Salestaxcode = StaxCode
            Else
                pst.Salestaxcode = B.SalesTaxCode
            End If

            ' Units and item cost always come from the batch, with no override.
            pst.Purchaseunit = B.PurchaseUnit
            pst.Itemcost = B.ItemCost
            pst.Saleunit = B.SaleUnit

            If Not MRP = 0 Then
                pst.MRP = MRP
            Else
                pst.MRP = B.MRP
            End If

            ' A blank or whitespace-only AdjustmentType leaves the row's own default.
            If Not Trim(AdjustmentType) = "" Then
                pst.Adjustmenttype = AdjustmentType
            End If
            ' The value is quantity times item cost per purchase unit. For example, Qty 10,
            ' ItemCost 50 and Purchaseunit 5 give 100; a negative Qty lowers the monthly value.
            pst.Transactionamount = ((pst.Quantity) * pst.Itemcost) / pst.Purchaseunit
            ' UserName is not a parameter here; it is resolved from the enclosing scope.
            pst.Username = UserName
            ' The monthly statistics row accumulates the value and is saved before the document
            ' row, which is then flagged as already counted in statistics.
            PT.TemporaryStockValue += pst.Transactionamount

            PT.Update()

            pst.IsStatisticsUpdated = True
            ' TempID is only set for a positive ModificationCount; otherwise the row keeps its
            ' default.
            If ModificationCount > 0 Then
                pst.TempID = ModificationCount
            End If
            pst.Update()
            ' The series row is reloaded and its LastBillNo set to the number just used, so the
            ' next call continues from it.
            ST = New NumberSeries4Terminal("TerminalNo=1 and SeriesName='" & GNumberSeries.SeriesName & "'", Con, Trans, False)
            ST.LastBillNo = lastbillno
            ST.Update()
            Return GNumberSeries.SeriesName & "01" & Format(Val(lastbillno), "000000")
        Catch ex As Exception
            ' Rethrows any failure so the caller can roll back its transaction.
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Follows the same flow as UpdateTempStockNoScope, with the differences noted below. It also
    ''' writes a back-dated log entry when the document is not dated on the server's date.
    ''' </summary>
    Public Shared Function UpdateTempStock(ByVal Bcode As Long, ByVal Qty As Double, ByVal RefNo As String, _
                                           ByVal RefrenceDate As Date, ByVal AdjustmentMode As String, _
                                           ByVal Con As IDbConnection, ByVal Trans As IDbTransaction, _
                            Optional ByVal PPrice As Double = 0, Optional ByVal PtaxCode As Short = 0, _
                            Optional ByVal SPrice As Double = 0, Optional ByVal StaxCode As Short = 0, _
                            Optional ByVal MRP As Double = 0, _
                            Optional ByVal AdjustmentType As String = "", Optional ByVal GrnDate As Date = #1/1/2001#, Optional ByVal ModificationCount As Integer = 0)
        Dim B As Batch
        Dim t As Short
        Dim count As Long
        Dim lastbillno As Long
        Dim GNumberSeries As NumberSeries
        Dim pst As ProductSaleInformation
        Dim PT As ProductTrans
        Dim i As Long
        Dim statisticsdate As Date
        Dim ST As NumberSeries4Terminal
        Try
            ' The caller's ModificationCount is always replaced with Globe.ModNumber, so the
            ' argument has no effect.
            ModificationCount = Globe.ModNumber
            GNumberSeries = New NumberSeries("TransId=17", Con, Trans, False)
            ST = New NumberSeries4Terminal(Con, Trans)
            lastbillno = NumberSeries4Terminal.GetLastCode(Con, Trans, "TerminalNo=1 and SeriesName='" & GNumberSeries.SeriesName & "'") + 1

            B = New Batch("BatchCode=" & Bcode, Con, Trans, False, True)
            pst = New ProductSaleInformation(Con, Trans)
            pst.SeriesTransID = 17
            pst.Terminalnumber = 1
            pst.Productcode = B.ProductCode
            pst.BNumber = GNumberSeries.SeriesName & "01" & Format(Val(lastbillno), "000000")
            pst.ReferenceNumber = RefNo
            pst.ReferenceDate = RefrenceDate
            pst.BillNumber = Val(lastbillno)
            pst.SeriesName = GNumberSeries.SeriesName
            pst.AdjustmentMode = AdjustmentMode
            If GrnDate = #1/1/2001# Then
                pst.Transactiondate = CDate(Format(GetDate(Nothing, Nothing, ""), "dd/MM/yy"))
                pst.Transactiontime = GetDateTime(Nothing, Nothing)
                Try
                    ' Only this current-date lookup passes False as the last ProductTrans
                    ' argument; the GrnDate branch here and both branches in
                    ' UpdateTempStockNoScope pass True.
                    PT = New ProductTrans("ProductCode=" & Val(B.ProductCode) & " and MonthofStatistics='" & Format(GetDate(Nothing, Nothing, ""), "MM/01/yy") & _
                             "'", Con, Trans, False)
                Catch r As ProductTransNotFoundException
                    CreateProductTrans(GetDate(Nothing, Nothing, ""), B.ProductCode, Con, Trans, Nothing, False)
                    PT = New ProductTrans("ProductCode=" & Val(B.ProductCode) & " and MonthofStatistics='" & Format(GetDate(Nothing, Nothing, ""), "MM/01/yy") & _
                             "'", Con, Trans, False)
                End Try
            Else
                pst.Transactiondate = CDate(Format(GrnDate, "dd/MM/yy"))
                ' For an explicit GrnDate, the time is set to the date itself, so it carries no
                ' time of day, unlike the current-date branch.
                pst.Transactiontime = pst.Transactiondate
                Try
                    PT = New ProductTrans("ProductCode=" & Val(B.ProductCode) & " and MonthofStatistics='" & Format(GrnDate, "MM/01/yy") & _
                                "'", Con, Trans, True)
                Catch r As ProductTransNotFoundException
                    CreateProductTrans(GrnDate, B.ProductCode, Con, Trans, Nothing, True)
                    PT = New ProductTrans("ProductCode=" & Val(B.ProductCode) & " and MonthofStatistics='" & Format(GrnDate, "MM/01/yy") & _
                                "'", Con, Trans, True)
                End Try
            End If

            pst.Quantity = Qty
            pst.Batchcode = Bcode
            ' A Nothing batch description leaves the row's default description in place.
            If Not B.BatchDescription Is Nothing Then
                pst.Batchdescription = B.BatchDescription
            End If

            If Not PPrice = 0 Then
                pst.PurchasePrice = PPrice
            Else
                pst.PurchasePrice = B.PurchasePrice
            End If

            If Not PtaxCode = 0 Then
                pst.PurchaseTaxCode = PtaxCode
            Else
                pst.PurchaseTaxCode = B.PurchaseTaxCode
            End If

            If Not SPrice = 0 Then
                pst.Rate = SPrice
            Else
                pst.Rate = B.SalePrice
            End If

            If Not StaxCode = 0 Then
                pst.Salestaxcode = StaxCode
            Else
                pst.Salestaxcode = B.SalesTaxCode
            End If

            pst.Purchaseunit = B.PurchaseUnit
            pst.Itemcost = B.ItemCost
            pst.Saleunit = B.SaleUnit

            If Not MRP = 0 Then
                pst.MRP = MRP
            Else
                pst.MRP = B.MRP
            End If

            If Not Trim(AdjustmentType) = "" Then
                pst.Adjustmenttype = AdjustmentType
            End If
            pst.Transactionamount = ((pst.Quantity) * pst.Itemcost) / pst.Purchaseunit
            pst.Username = UserName
            PT.TemporaryStockValue += pst.Transactionamount
            PT.Update()

            pst.IsStatisticsUpdated = True
            If ModificationCount > 0 Then
                pst.TempID = ModificationCount
            End If
            ' The back-dated check compares dates as dd/MM/yy strings against the server date; a
            ' document dated on the server's date writes no log.
            If Not (Format(pst.Transactiondate, "dd/MM/yy") = Format(GetServerDate(Nothing, Nothing), "dd/MM/yy")) Then
                ' With "Use Operating Date" at 0, every back-dated document is logged with code 1.
                If Val(GetOptionParameter(1, "Use Operating Date", True, False, Nothing, Nothing, Nothing)) = 0 Then
                    WriteBackDatedlog(pst.SeriesTransID, pst.BNumber, pst.Transactiondate, 1, 0, 0, False, Nothing, Nothing)
                Else
                    ' With that option on, code 1 is also used when no operating date is set, or
                    ' when the document date differs from it. Code 2 is used only when the
                    ' document date matches the set operating date.
                    If String.IsNullOrEmpty(GetOptionParameter(1, "Set Operating Date", False, False, Nothing, Nothing, Nothing)) Then
                        WriteBackDatedlog(pst.SeriesTransID, pst.BNumber, pst.Transactiondate, 1, 0, 0, False, Nothing, Nothing)
                    ElseIf Not Format(pst.Transactiondate, "dd/MM/yy") = Format(CDate(GetOptionParameter(1, "Set Operating Date", False, False, Nothing, Nothing, Nothing)), "dd/MM/yy") Then
                        WriteBackDatedlog(pst.SeriesTransID, pst.BNumber, pst.Transactiondate, 1, 0, 0, False, Nothing, Nothing)
                    Else
                        WriteBackDatedlog(pst.SeriesTransID, pst.BNumber, pst.Transactiondate, 2, 0, 0, False, Nothing, Nothing)
                    End If

                End If

            End If
            ' The back-dated log is written before the document row is saved.
            pst.Update()
            ' Reloads the series with True as the last argument, where UpdateTempStockNoScope
            ' passes False.
            ST = New NumberSeries4Terminal("TerminalNo=1 and SeriesName='" & GNumberSeries.SeriesName & "'", Con, Trans, True)
            ST.LastBillNo = lastbillno
            ST.Update()
            Return GNumberSeries.SeriesName & "01" & Format(Val(lastbillno), "000000")
        Catch ex As Exception
            Throw ex
        End Try
    End Function

End Class
