' Cancels a transit purchase entry identified by GRN number, GRN date and invoice series. After an
' optional Yes/No prompt and a day-limit check, it reverses the entry's quantities in each monthly
' ProductTrans record from the GRN month onward. For PO-based entries it also moves the PO split,
' detail and header rows out of the Processed tables. It then marks the indent, purchase and
' credit/debit rows as cancelled, all inside one transaction that is either supplied by the caller
' or owned by this method.
Imports Fennoren
Imports Fennoren.DShopaid
Imports Fennoren.DShopaid.Data4Sql

Partial Public Class CalcUtil

    ''' <summary>
    ''' Doubles every single quote so a value can sit inside a quoted SQL literal, e.g. A'B becomes
    ''' A''B; Convert.ToString turns Nothing into an empty string.
    ''' </summary>
    Private Shared Function SqlText(ByVal Value As Object) As String
        Return Convert.ToString(Value).Replace("'", "''")
    End Function

    ''' <summary>
    ''' Returns True only when the cancellation ran to the end. A declined prompt, a failed day
    ''' check, an already-cancelled entry or any exception all give False. When Validity is False,
    ''' execution reaches End Function and the default False is returned.
    ''' </summary>
    Public Shared Function CancelTransIt(ByVal GRNDate As Date, ByVal GRNNumber As Integer, ByVal SeriesName As String, Optional ByVal AskConfirmation As Integer = 1, Optional ByVal Tempcon As IdbConnection = Nothing, Optional ByVal TempTrans As IdbTransaction = Nothing) As Boolean
        Dim MyResult As Integer
        Dim Validity As Boolean
        Try
            If AskConfirmation = 1 Then
                ' Button2 (No) is the default button, so pressing Enter declines the cancellation.
                MyResult = DevExpress.XtraEditors.XtraMessageBox.Show("Do You Want To Cancel This " & "Transit" & "?", msgheader, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
                If MyResult <> DialogResult.Yes Then
                    Return False
                End If
            End If
            ' Cancellation proceeds only when CheckTransactionDays returns True; otherwise nothing
            ' is read or written.
            Validity = CheckTransactionDays(GRNDate, 5, "Transit Cancellation Days", Date.MinValue, "")
            If Validity = True Then

                Dim Thiscon As IdbConnection
                Dim Thisrow As Integer
                Dim MDbTransaction As IdbTransaction
                Dim Orderinfo As MPurchaseTrans
                Dim MQuery As String
                Dim Mydataset, MyPendingDataSet As DataSet
                Dim ProductTransobj As ProductTrans
                Dim MonthOfStatistics As Date
                Dim POBased As Boolean
                Dim Productcondition As String
                Dim POnumber As String
                Dim Podatetemp As Date
                Dim Stransitinfoobj As MIndentInformation

                ' A caller-supplied connection is used as is and is never opened or closed here.
                If Tempcon Is Nothing Then
                    Thiscon = Util.GetConnection()
                    Thiscon.Open()
                Else
                    Thiscon = Tempcon
                End If

                If TempTrans Is Nothing Then
                    MDbTransaction = Thiscon.BeginTransaction(IsolationLevel.ReadCommitted)
                Else
                    MDbTransaction = TempTrans
                End If
                ' Dates are written as MM/dd/yy literals, so the SQL text depends on the server
                ' reading that month-first order.
                Productcondition = "GrnNumber=" & GRNNumber & " and Grndate='" & Format(GRNDate, "MM/dd/yy") & "' and InvoiceSeries='" & SqlText(SeriesName) & "' and SeriesTransid=32  "
                Stransitinfoobj = New MIndentInformation(Productcondition, Thiscon, MDbTransaction, False)
                If Stransitinfoobj.TransactionValidity = True Then
                    DevExpress.XtraEditors.XtraMessageBox.Show("Invoice Already Cancelled!", msgheader, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Information)
                    MDbTransaction.Rollback()
                    Return False
                End If
                Mydataset = New DataSet
                ' Only rows with TempSaveTag=1 are reversed. Rows already set to 3 by an earlier
                ' cancellation are excluded.
                MQuery = "Select * from MPurchaseTrans where GrnNumber=" & GRNNumber & " and Grndate='" & Format(GRNDate, "MM/dd/yy") & "' and InvoiceSeries='" & SqlText(SeriesName) & "' and SeriesTransid=32 and TempSaveTag=1"
                Mydataset = Util.GetDataSet4Query(MQuery, Nothing)
                For Thisrow = 0 To Mydataset.Tables(0).Rows.Count - 1
                    POBased = Mydataset.Tables(0).Rows(Thisrow).Item("POBased")

                    If POBased = False Then
                        MonthOfStatistics = GRNDate
                        ' Walks month by month from GRNDate while the date stays on or before
                        ' Util.GetDate. The comparison uses full dates, so a GRN on the 20th with
                        ' Util.GetDate returning the 10th two months later covers only the first
                        ' two months.
                        While MonthOfStatistics <= Util.GetDate(Nothing, Nothing, "")
                            ' The MM/01/yy format pins the key to the first of the month, e.g. the
                            ' 17th of March becomes 03/01/yy.
                            Productcondition = "ProductCode='" & SqlText(Mydataset.Tables(0).Rows(Thisrow).Item("ProductCode")) & "' and MonthOfStatistics='" & Format(MonthOfStatistics, "MM/01/yy") & "'"
                            Try
                                ProductTransobj = New ProductTrans(Productcondition, Thiscon, MDbTransaction, True)
                            Catch ex As ProductTransNotFoundException
                                ' A missing monthly record is created and then reloaded, so every
                                ' month in the range gets updated.
                                Util.CreateProductTrans(MonthOfStatistics, Mydataset.Tables(0).Rows(Thisrow).Item("ProductCode"), Thiscon, MDbTransaction, Nothing, True)
                                ProductTransobj = New ProductTrans(Productcondition, Thiscon, MDbTransaction, True)
                            End Try
                            ' The quantity removed is (StockReceived + FreeQty) × PurchaseUnit,
                            ' e.g. (10 + 2) × 6 = 72. With 100 pending it becomes 28. With 50
                            ' pending it is clamped to 0 instead of going negative.
                            If ProductTransobj.PendingTransitQty >= (Val(Mydataset.Tables(0).Rows(Thisrow).Item("StockReceived")) + Val(Mydataset.Tables(0).Rows(Thisrow).Item("FreeQty"))) * Val(Mydataset.Tables(0).Rows(Thisrow).Item("PurchaseUnit")) Then
                                ProductTransobj.PendingTransitQty = ProductTransobj.PendingTransitQty - (Val(Mydataset.Tables(0).Rows(Thisrow).Item("StockReceived")) + Val(Mydataset.Tables(0).Rows(Thisrow).Item("FreeQty"))) * Val(Mydataset.Tables(0).Rows(Thisrow).Item("PurchaseUnit"))
                            Else

                                ProductTransobj.PendingTransitQty = 0
                            End If
                            ProductTransobj.Update()
                            MonthOfStatistics = DateAdd(DateInterval.Month, 1, MonthOfStatistics)

                        End While
                    Else
                        MonthOfStatistics = GRNDate
                        While MonthOfStatistics <= Util.GetDate(Nothing, Nothing, "")
                            Productcondition = "ProductCode='" & SqlText(Mydataset.Tables(0).Rows(Thisrow).Item("ProductCode")) & "' and MonthOfStatistics='" & Format(MonthOfStatistics, "MM/01/yy") & "'"
                            Try
                                ProductTransobj = New ProductTrans(Productcondition, Thiscon, MDbTransaction, True)
                            Catch ex As ProductTransNotFoundException
                                Util.CreateProductTrans(MonthOfStatistics, Mydataset.Tables(0).Rows(Thisrow).Item("ProductCode"), Thiscon, MDbTransaction, Nothing, True)
                                ProductTransobj = New ProductTrans(Productcondition, Thiscon, MDbTransaction, True)
                            End Try
                            If ProductTransobj.PendingTransitQty >= (Val(Mydataset.Tables(0).Rows(Thisrow).Item("StockReceived")) + Val(Mydataset.Tables(0).Rows(Thisrow).Item("FreeQty"))) * Val(Mydataset.Tables(0).Rows(Thisrow).Item("PurchaseUnit")) Then
                                ProductTransobj.PendingTransitQty = ProductTransobj.PendingTransitQty - (Val(Mydataset.Tables(0).Rows(Thisrow).Item("StockReceived")) + Val(Mydataset.Tables(0).Rows(Thisrow).Item("FreeQty"))) * Val(Mydataset.Tables(0).Rows(Thisrow).Item("PurchaseUnit"))
                            Else

                                ProductTransobj.PendingTransitQty = 0
                            End If
                            ' Unlike PendingTransitQty, PendingPOQuantity is reduced by the full
                            ' quantity with no clamp, so it can drop below zero.
                            ProductTransobj.PendingPOQuantity = ProductTransobj.PendingPOQuantity - (Val(Mydataset.Tables(0).Rows(Thisrow).Item("StockReceived")) + Val(Mydataset.Tables(0).Rows(Thisrow).Item("FreeQty"))) * Val(Mydataset.Tables(0).Rows(Thisrow).Item("PurchaseUnit"))
                            ProductTransobj.Update()
                            MonthOfStatistics = DateAdd(DateInterval.Month, 1, MonthOfStatistics)
                        End While
                    End If
                Next
                Mydataset = New DataSet
                MQuery = "Select ReferenceNumber,ReferenceDate from MPurchaseTrans where GrnNumber=" & GRNNumber & " and Grndate='" & Format(GRNDate, "MM/dd/yy") & "' and InvoiceSeries='" & SqlText(SeriesName) & "' and SeriesTransid=32 and TempSaveTag=1 group by ReferenceNumber,ReferenceDate"
                Mydataset = Util.GetDataSet4Query(MQuery, Nothing)
                ' POBased holds the value from the last row read in the loop above, or False if
                ' that query returned no rows.
                If POBased = True Then
                    For Thisrow = 0 To Mydataset.Tables(0).Rows.Count - 1
                        POnumber = Mydataset.Tables(0).Rows(Thisrow).Item("ReferenceNumber")
                        Podatetemp = Mydataset.Tables(0).Rows(Thisrow).Item("ReferenceDate")
                        Productcondition = "Ponumber = '" & SqlText(POnumber) & "' and PODate = '" & Format(Podatetemp, "MM/dd/yy") & "'"
                        ' For each referenced PO, Util1.InsertTable is called with the Processed
                        ' and Pending split table names under the same condition. The matching
                        ' Processed rows are then deleted, so the splits are taken out of the
                        ' processed tables.
                        Util1.InsertTable(Thiscon, MDbTransaction, "ProcessedPOSplitdetail", "PendingPOsplitdetail", Productcondition, Nothing, Nothing, Nothing, Nothing)
                        Util.Delete("ProcessedPoSplitDetail", Thiscon, MDbTransaction, Productcondition)
                        Util1.InsertTable(Thiscon, MDbTransaction, "ProcessedPOSplitHeader", "PendingPOsplitHeader", Productcondition, Nothing, Nothing, Nothing, Nothing)
                        Util.Delete("ProcessedPOSplitHeader", Thiscon, MDbTransaction, Productcondition)
                        MyPendingDataSet = New DataSet
                        MyPendingDataSet = Util1.GetDataSet4Query("Select * from PendingPoHeader where TransNo='" & SqlText(POnumber) & "' and  PODate = '" & Format(Podatetemp, "MM/dd/yy") & "'", Thiscon, MDbTransaction)
                        ' The detail and header rows are moved only when no PendingPoHeader row
                        ' exists for the PO yet.
                        If MyPendingDataSet.Tables(0).Rows.Count = 0 Then
                            'Adding this part as Pendingpodetail will be deleted when no splits are left.
                            Util1.InsertTable(Thiscon, MDbTransaction, "ProcessedPOdetail", "PendingPOdetail", "PONumber=" & Val(Microsoft.VisualBasic.Right(POnumber, 6)) & " and  PODate = '" & Format(Podatetemp, "MM/dd/yy") & "'", Nothing, Nothing, Nothing, Nothing)
                            ' PONumber is compared numerically using the last six characters of
                            ' the reference, e.g. ABC000123 becomes 123.
                            Util.Delete("ProcessedPoDetail", Thiscon, MDbTransaction, "PONumber=" & Val(Microsoft.VisualBasic.Right(POnumber, 6)) & " and  PODate = '" & Format(Podatetemp, "MM/dd/yy") & "'")
                            Util1.InsertTable(Thiscon, MDbTransaction, "ProcessedPOHeader", "PendingPOHeader", "TransNo='" & SqlText(POnumber) & "' and  PODate = '" & Format(Podatetemp, "MM/dd/yy") & "'", Nothing, Nothing, Nothing, Nothing)
                            Util.Delete("ProcessedPOHeader", Thiscon, MDbTransaction, "TransNo='" & SqlText(POnumber) & "' and  PODate = '" & Format(Podatetemp, "MM/dd/yy") & "'")
                        End If


                    Next
                End If

                Util.Update("MIndentInformation", "TempSaveTag=3,UserCanCelled='" & SqlText(Util.LoginName) & "',CancelledDate='" & Format(Util.GetDate(Nothing, Nothing, ""), "MM/dd/yy") & "',transactionvalidity=1", Thiscon, MDbTransaction, "GrnNumber=" & GRNNumber & " and Grndate='" & Format(GRNDate, "MM/dd/yy") & "' and InvoiceSeries='" & SqlText(SeriesName) & "' and SeriesTransid=32 and TempSaveTag=1", Nothing)
                Util.Update("MPurchaseTrans", "TempSaveTag=3,transactionvalidity=1", Thiscon, MDbTransaction, "GrnNumber=" & GRNNumber & " and Grndate='" & Format(GRNDate, "MM/dd/yy") & "' and InvoiceSeries='" & SqlText(SeriesName) & "' and SeriesTransid=32 and TempSaveTag=1", Nothing)
                ' This update does not filter on TempSaveTag=1, so every credit/debit row for the
                ' GRN is marked.
                Util.Update("MPurchaseCreditDebitInfo", "TempSaveTag=3", Thiscon, MDbTransaction, "GrnNumber=" & GRNNumber & " and Grndate='" & Format(GRNDate, "MM/dd/yy") & "' and InvoiceSeries='" & SqlText(SeriesName) & "' and SeriesTransid=32", Nothing)
                ' Commit and close happen only when neither a connection nor a transaction was
                ' passed in; otherwise committing is left to the caller.
                If TempTrans Is Nothing And Tempcon Is Nothing Then
                    MDbTransaction.Commit()
                    Thiscon.Close()
                End If
                Mydataset.Dispose()
                Return True
            End If
        Catch ex As Exception
            ' Any exception is swallowed and reported only as False. No rollback is issued in this
            ' handler.
            CancelTransIt = False
        Finally
        End Try
    End Function

End Class
