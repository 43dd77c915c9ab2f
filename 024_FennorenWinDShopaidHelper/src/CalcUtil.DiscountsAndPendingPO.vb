' Works out line discounts for sales and reverses a goods receipt's effect on purchase orders.
' Discounts are taken on Rate * Quantity / SaleUnit, after excise or MRP-based duty has been taken
' off the rate, and two helpers turn a discount value back into a percentage. RestorePendingPO
' first gives the received stock back to each product's pending PO quantity, then moves every PO,
' or PO split, that the receipt referenced from the processed tables back to the pending ones.
' UpdatePendingPo and DeleteProcessedPo support that second step and share its connection and
' transaction.
Option Explicit On 

Imports System.Data.SqlClient

Imports Fennoren


Partial Public Class CalcUtil

#Region "Sales Discount Calculations"

	''' <summary>
	''' Example: Rate 50, Quantity 4, SaleUnit 2 and 10% give 50 * 4 / 2 * 0.10 = 10.
	''' </summary>
	Public Shared Function ComputeDiscountValue4Percentage(ByVal Rate As Double, ByVal Quantity As Double, ByVal SaleUnit As Double, _
ByVal DisPercentage As Double, Optional ByVal BatchExciseDuty As Double = 0) As Double
		Try
			' The zero check returns before any division, so a zero SaleUnit cannot turn a nil
			' discount into Infinity or NaN.
			If DisPercentage = 0 Then Return 0
			' BatchExciseDuty is subtracted from the rate itself, so the discount is never taken
			' on the duty.
			If BatchExciseDuty <> 0 Then Rate -= BatchExciseDuty
			Return Rate * Quantity / SaleUnit * (DisPercentage / 100)
		Catch ex As System.Exception
			Throw ex
		End Try
	End Function

	''' <summary>
	''' Also strips MRP-based duty, looked up from the shared DSTax table, or a NavigatorExciseDuty
	''' percentage from the rate before applying the discount.
	''' </summary>
	Public Shared Function ComputeDiscountValue4Percentage(ByVal Rate As Double, ByVal Quantity As Double, ByVal SaleUnit As Double, _
ByVal DisPercentage As Double, ByVal BatchExciseDuty As Double, ByVal MRP As Double, _
  ByVal SalesTaxCode As Integer, ByVal PurchaseTaxCode As Integer, Optional ByVal NavigatorExciseDuty As Double = 0) As Double
		Dim DisValue As Double
		Dim SaleTax As TaxStruct
		Dim PurchaTax As TaxStruct
		Dim Rows() As DataRow
		Dim Basic As Double
		Dim CentralTax As Double
		Dim ExciseDutyValue As Double

		Try
			If DisPercentage = 0 Then Return 0
			' The MRP path runs only when MRP and both tax codes are nonzero; otherwise
			' ExciseDutyValue stays 0 unless NavigatorExciseDuty is given.
			If MRP <> 0 And SalesTaxCode <> 0 And PurchaseTaxCode <> 0 Then
				If DSTax Is Nothing Then Throw New Exception("Tax Data not Found")
				If DSTax.Tables.Count <= 0 Then Throw New Exception("Tax Data not Found")
				Rows = DSTax.Tables(0).Select("TaxCode=" & SalesTaxCode)
				' An unknown code raises "Invalid Sales Tax" when it appears in DSInvalidTax, and
				' "Sales Tax not Found" otherwise.
				If Rows.Length = 0 Then
					If (Not DSInvalidTax Is Nothing) Then
						If DSInvalidTax.Tables.Count > 0 Then
							Rows = DSInvalidTax.Tables(0).Select("TaxCode=" & SalesTaxCode)
							If Rows.Length <> 0 Then
								Throw New Exception("Invalid Sales Tax")
							End If
						End If
					End If
					Throw New Exception("Sales Tax not Found")
				Else
					' Only the first matching row is used.
					SaleTax.Taxcode = Rows(0).Item("Taxcode")
					SaleTax.Description = Rows(0).Item("Description")
					SaleTax.Centralsalestax = Rows(0).Item("Centralsalestax")
					SaleTax.Localsalestax = Rows(0).Item("Localsalestax")
					SaleTax.Surcharge = Rows(0).Item("Surcharge")
					SaleTax.Taxonmrp = Rows(0).Item("Taxonmrp")
					SaleTax.Mrpinclusive = Rows(0).Item("Mrpinclusive")
					SaleTax.Taxmode = Rows(0).Item("Taxmode")

					SaleTax.TaxApplicable = Rows(0).Item("TaxApplicable")
					SaleTax.CESS = Rows(0).Item("CESS")
					SaleTax.Inactive = Rows(0).Item("Inactive")
				End If

				' The purchase tax code is resolved the same way, with its own messages.
				Rows = DSTax.Tables(0).Select("TaxCode=" & PurchaseTaxCode)
				If Rows.Length = 0 Then
					If (Not DSInvalidTax Is Nothing) Then
						If DSInvalidTax.Tables.Count > 0 Then
							Rows = DSInvalidTax.Tables(0).Select("TaxCode=" & PurchaseTaxCode)
							If Rows.Length <> 0 Then
								Throw New Exception("Invalid Purchase Tax")
							End If
						End If
					End If
					Throw New Exception("Purchase Tax not Found")
				Else
					PurchaTax.Taxcode = Rows(0).Item("Taxcode")
					PurchaTax.Description = Rows(0).Item("Description")
					PurchaTax.Centralsalestax = Rows(0).Item("Centralsalestax")
					PurchaTax.Localsalestax = Rows(0).Item("Localsalestax")
					PurchaTax.Surcharge = Rows(0).Item("Surcharge")
					PurchaTax.Taxonmrp = Rows(0).Item("Taxonmrp")
					PurchaTax.Mrpinclusive = Rows(0).Item("Mrpinclusive")
					PurchaTax.Taxmode = Rows(0).Item("Taxmode")

					PurchaTax.TaxApplicable = Rows(0).Item("TaxApplicable")
					PurchaTax.CESS = Rows(0).Item("CESS")
					PurchaTax.Inactive = Rows(0).Item("Inactive")
				End If
       ' Duty is taken from MRP when the sales tax is active, MRP-inclusive and has a nonzero
       ' Taxonmrp, or when the sales tax is active with zero local tax and zero Taxonmrp while the
       ' active purchase tax has a nonzero Taxonmrp.
       If (SaleTax.Taxonmrp <> 0 And SaleTax.Mrpinclusive = True And SaleTax.Inactive = False) Or (PurchaTax.Taxonmrp <> 0 And PurchaTax.Inactive = False And SaleTax.Localsalestax = 0 And SaleTax.Taxonmrp = 0 And SaleTax.Inactive = False) Then
         ' A positive sales Taxonmrp wins; otherwise the purchase rate is used.
         If SaleTax.Taxonmrp > 0 Then
           ' Backs the duty out of MRP: MRP 112 at 12% gives Basic 100 and ExciseDutyValue 12.
           Basic = (MRP / (1 + SaleTax.Taxonmrp / 100))
           ExciseDutyValue = Basic * SaleTax.Taxonmrp / 100
           CentralTax = Basic * SaleTax.Centralsalestax / 100
         Else
           Basic = (MRP / (1 + PurchaTax.Taxonmrp / 100))
           ExciseDutyValue = Basic * PurchaTax.Taxonmrp / 100
           CentralTax = Basic * PurchaTax.Centralsalestax / 100

         End If

       End If
			End If
			' A nonzero NavigatorExciseDuty replaces the MRP figure: Rate 100, SaleUnit 1 and 10
			' give a duty of 10 and a rate of 90.
			If NavigatorExciseDuty <> 0 Then
				ExciseDutyValue = Rate / SaleUnit * NavigatorExciseDuty / 100
				Rate -= ExciseDutyValue
			Else
				Rate -= ExciseDutyValue
			End If
			' Batch duty is taken off as well, after the MRP or navigator duty.
			If BatchExciseDuty <> 0 Then
				Rate -= BatchExciseDuty
			End If
			' Example: Rate 200 less MRP duty 12, Quantity 10, SaleUnit 1 and 5% give 188 * 10 *
			' 0.05 = 94.
			DisValue = Rate * Quantity / SaleUnit * (DisPercentage / 100)
			Return DisValue
		Catch ex As System.Exception
			Throw ex
		End Try
	End Function

	''' <summary>
	''' Inverse of the first overload: DisValue 10 on Rate 50, Quantity 4, SaleUnit 2 gives 10 / 100
	''' * 100 = 10%.
	''' </summary>
	Public Shared Function ComputeDiscountPercentage4Value(ByVal Rate As Double, _
	 ByVal Quantity As Double, ByVal SaleUnit As Double, ByVal DisValue As Double) As Double
		Try
			If DisValue = 0 Then Return 0
			Return (DisValue / (Rate * Quantity / SaleUnit)) * 100
		Catch ex As System.Exception
			Throw ex
		End Try
	End Function

	Public Shared Function ComputeDiscountPercentage4Value(ByVal TotalValue As Double, _
	 ByVal DisValue As Double) As Double
		Try
			' A zero total returns 0 instead of dividing by zero.
			If TotalValue = 0 Or DisValue = 0 Then Return 0
			Return (DisValue / TotalValue) * 100
		Catch ex As System.Exception
			Throw ex
		End Try
	End Function

#End Region


	''' <summary>
	''' Returns True when all steps succeed; on any exception it rolls back the supplied transaction
	''' and returns False, so callers must check the result and not expect an exception.
	''' </summary>
	Public Shared Function RestorePendingPO(ByVal GrnNo As Long, ByVal GrnDate As Date, ByVal InvSeries As String, ByVal Con As IDbConnection, Optional ByVal Trans As IDbTransaction = Nothing) As Boolean
		Dim Condition, PoSplitCondn As String
		Dim purchaseTransArray As DataSet = New DataSet
		Dim poarray As DataSet = New DataSet
		Dim PoSpltArray As DataSet = New DataSet
		Dim RecoverArray As DataTable
		Dim Pokey As Date
		Dim x As Short
		Dim ProductTransCondn As String
		Dim objPendingPoHeader As Fennoren.DShopaid.Data4Sql.PendingPOHeader
		Dim objProcessedPoHeader As Fennoren.DShopaid.Data4Sql.ProcessedPOHeader
		Dim objProcessedPoSplitHeader As Fennoren.DShopaid.Data4Sql.ProcessedPOSplitHeader
		Dim objGenericProductTrans As Fennoren.DShopaid.Data4Sql.ProductTrans
		Dim PoSplitQuery As String
		Dim MonthOfStatistics As Date

		Dim ProductTransNotFound As Fennoren.DShopaid.ProductTransNotFoundException
		Dim ex As Exception
		Try
			purchaseTransArray = New DataSet
			' Picks out only the lines of this receipt that came from a PO, matched on GRN number,
			' date and invoice series.
			purchaseTransArray = GetDataSet4Query("Select * from PurchaseTrans" & " where GrnNumber=" & GrnNo & " and " & "Grndate='" & Format(GrnDate, "MM/dd/yy") & "' and InvoiceSeries='" & Replace(InvSeries, "'", "''") & "' AND ReferenceType='PO'", Con, Trans)
			' The stock-statistics month comes from GetDate and is written with day 01, so the key
			' is always the first of the month.
			MonthOfStatistics = GetDate(Nothing, Nothing, "")
			For x = 0 To (purchaseTransArray.Tables(0).Rows.Count - 1)
				ProductTransCondn = "ProductCode='" & EscapeQuotes(purchaseTransArray.Tables(0).Rows(x).Item("ProductCode")) & "' and MonthOfStatistics='" & Format(MonthOfStatistics, "MM/01/yy") & "'"
				Try
					objGenericProductTrans = New Fennoren.DShopaid.Data4Sql.ProductTrans(ProductTransCondn, Con, Trans, True)
				Catch ProductTransNotFound
					' The ProductTrans row for the product and month is created when missing and
					' then loaded again, so the update below always has a row.
					CreateProductTrans(MonthOfStatistics, purchaseTransArray.Tables(0).Rows(x).Item("ProductCode"), Con, Trans, Nothing, True)
					objGenericProductTrans = New Fennoren.DShopaid.Data4Sql.ProductTrans(ProductTransCondn, Con, Trans, True)
				End Try
				' Adds the quantity received back to the pending PO quantity, undoing what the
				' receipt consumed.
				objGenericProductTrans.PendingPOQuantity += Val(purchaseTransArray.Tables(0).Rows(x).Item("StockReceived"))
				objGenericProductTrans.Update()
			Next
			' Grouping gives one row for each referenced PO and split level, however many lines
			' the receipt holds for it.
			PoSplitQuery = "SELECT     ReferenceDate, ReferenceNumber,SplitLevel FROM PurchaseTrans with(Nolock) WHERE     ReferenceType = 'PO' and Grnnumber=" & GrnNo & " and InvoiceSeries='" & Replace(InvSeries, "'", "''") & "'" & " and GrnDate='" & Format(GrnDate, "MM/dd/yy") & "'" & " GROUP BY ReferenceDate, ReferenceNumber, SplitLevel"
			purchaseTransArray = GetDataSet4Query(PoSplitQuery, Con, Trans)
			RecoverArray = purchaseTransArray.Tables(0)
			For x = 0 To Val(RecoverArray.Rows.Count - 1)

				' SplitLevel 0 means the whole PO was received.
				If RecoverArray.Rows(x).Item("SplitLevel") = 0 Then
					Pokey = RecoverArray.Rows(x).Item("ReferenceDate")
					Condition = "Transno=" & "'" & EscapeQuotes(RecoverArray.Rows(x).Item("ReferenceNumber")) & "' and PODate='" & Format(Pokey, "MM/dd/yy") & "'"
					' The processed header and detail rows are passed to InsertTable with their
					' pending counterparts and are then deleted from the processed tables.
					InsertTable(Con, Trans, "ProcessedPoHeader", "PendingPoHeader", Condition, Nothing, Nothing, Nothing, Nothing)
					InsertTable(Con, Trans, "ProcessedPoDetail", "PendingPoDetail", Condition, Nothing, Nothing, Nothing, Nothing)
					Delete("ProcessedPodetail", Con, Trans, Condition)
					Delete("ProcessedPoHeader", Con, Trans, Condition)
				Else
					Pokey = RecoverArray.Rows(x).Item("ReferenceDate")
					PoSplitCondn = "Transno=" & "'" & EscapeQuotes(RecoverArray.Rows(x).Item("ReferenceNumber")) & "' and PODate='" & Format(Pokey, "MM/dd/yy") & "'"
					' Makes sure a pending header exists for the PO, creating an empty one if
					' needed, before split totals are added to it.
					UpdatePendingPo(PoSplitCondn, Con, Trans)
					PoSplitCondn = "PONumber=" & "'" & EscapeQuotes(RecoverArray.Rows(x).Item("ReferenceNumber")) & "' and PODate='" & Format(Pokey, "MM/dd/yy") & "'"
					' Header tables are keyed by Transno, split tables by PONumber, with levels
					' picking the split.
					Condition = "PONumber=" & "'" & EscapeQuotes(RecoverArray.Rows(x).Item("ReferenceNumber")) & "' and PODate='" & Format(Pokey, "MM/dd/yy") & "'" & " and levels=" & RecoverArray.Rows(x).Item("SplitLevel")
					InsertTable(Con, Trans, "ProcessedPoSplitHeader", "PendingPosplitHeader", Condition, Nothing, Nothing, Nothing, Nothing)
					InsertTable(Con, Trans, "ProcessedPosplitDetail", "PendingPosplitDetail", Condition, Nothing, Nothing, Nothing, Nothing)
					PoSplitCondn = "Transno=" & "'" & EscapeQuotes(RecoverArray.Rows(x).Item("ReferenceNumber")) & "' and PODate='" & Format(Pokey, "MM/dd/yy") & "'"
					objPendingPoHeader = New Fennoren.DShopaid.Data4Sql.PendingPOHeader(PoSplitCondn, Con, Trans, True)
					objProcessedPoHeader = New Fennoren.DShopaid.Data4Sql.ProcessedPOHeader(PoSplitCondn, Con, Trans, True)
					' The split header is loaded before its rows are deleted below, because its
					' totals feed both header adjustments.
					objProcessedPoSplitHeader = New Fennoren.DShopaid.Data4Sql.ProcessedPOSplitHeader(Condition, Con, Trans, True)
					' The split's totals and one split count move from the processed header to the
					' pending header.
					objProcessedPoHeader.TotalQty = objProcessedPoHeader.TotalQty - objProcessedPoSplitHeader.TotalQty
					objProcessedPoHeader.TotalVat = objProcessedPoHeader.TotalVat - objProcessedPoSplitHeader.TotalVat
					objProcessedPoHeader.TotalGross = objProcessedPoHeader.TotalGross - objProcessedPoSplitHeader.TotalGross
					objProcessedPoHeader.TotalNet = objProcessedPoHeader.TotalNet - objProcessedPoSplitHeader.TotalNet
					objProcessedPoHeader.NoOfSplits -= 1
					objProcessedPoHeader.Update()

					objPendingPoHeader.TotalQty = objPendingPoHeader.TotalQty + objProcessedPoSplitHeader.TotalQty
					objPendingPoHeader.TotalVat = objPendingPoHeader.TotalVat + objProcessedPoSplitHeader.TotalVat
					objPendingPoHeader.TotalGross = objPendingPoHeader.TotalGross + objProcessedPoSplitHeader.TotalGross
					objPendingPoHeader.TotalNet = objPendingPoHeader.TotalNet + objProcessedPoSplitHeader.TotalNet
					objPendingPoHeader.NoOfSplits += 1
					objPendingPoHeader.Update()
					' Deletes the processed split rows only after both headers have been updated.
					Delete("processedPosplitdetail", Con, Trans, Condition)
					Delete("ProcessedPosplitHeader", Con, Trans, Condition)
					PoSplitCondn = "PONumber=" & "'" & EscapeQuotes(RecoverArray.Rows(x).Item("ReferenceNumber")) & "' and PODate='" & Format(Pokey, "MM/dd/yy") & "'"
					' Removes the processed PO header once no processed split remains for the PO.
					DeleteProcessedPo(PoSplitCondn, Con, Trans)
				End If

			Next

			RecoverArray.Dispose()
			purchaseTransArray.Dispose()
			Return True
		Catch ex
			Trans.Rollback()
			Return False
		End Try

	End Function
	''' <summary>
	''' When no pending header matches, the rows are passed to InsertTable and the pending totals
	''' and split count are then reset to zero, so that the caller's additions start from nothing;
	''' other exceptions are rethrown.
	''' </summary>
	Private Shared Sub UpdatePendingPo(ByVal condition As String, ByVal con As IDbConnection, ByVal trans As IDbTransaction)
		Dim objPendingPoheader As Fennoren.DShopaid.Data4Sql.PendingPOHeader
		Dim ex As Fennoren.DShopaid.PendingPOHeaderNotFoundException
		Dim ex1 As Exception
		Try
			objPendingPoheader = New Fennoren.DShopaid.Data4Sql.PendingPOHeader(condition, con, trans, False)
		Catch ex
			InsertTable(con, trans, "ProcessedPoHeader", "PendingPoHeader", condition, Nothing, Nothing, Nothing, Nothing)
			InsertTable(con, trans, "ProcessedPoDetail", "PendingPoDetail", condition, Nothing, Nothing, Nothing, Nothing)
			Update("PendingPoheader", "totalqty=0,noofsplits=0,Totalvat=0,totalgross=0,Totalnet=0", con, trans, condition, Nothing)
		Catch ex1
			Throw ex1
		Finally
		End Try

	End Sub
	''' <summary>
	''' Deletes the processed PO header and detail only when no processed split header matches the
	''' condition.
	''' </summary>
	Private Shared Sub DeleteProcessedPo(ByVal condition As String, ByVal con As IDbConnection, ByVal trans As IDbTransaction)
		Dim objProcessedPoSplitHeader As Fennoren.DShopaid.Data4Sql.ProcessedPOSplitHeader
		Dim ex As Fennoren.DShopaid.ProcessedPOSplitHeaderNotFoundException
		Dim ex1 As Fennoren.DShopaid.ProcessedPOSplitHeaderOverflowException
		Dim ex2 As Exception
		Try
			objProcessedPoSplitHeader = New Fennoren.DShopaid.Data4Sql.ProcessedPOSplitHeader(condition, con, trans, False)
		Catch ex
			' The caller passes a PONumber condition, but the processed header and detail tables
			' use TransNo.
			condition = Replace(condition, "PONumber", "TransNo")
			Delete("Processedpoheader", con, trans, condition)
			Delete("Processedpodetail", con, trans, condition)
		Catch ex1
		Catch ex2
			Throw ex2
		Finally
		End Try

	End Sub
	''' <summary>
	''' Doubles single quotes for SQL literals; concatenating with "" turns Nothing into an empty
	''' string.
	''' </summary>
	Private Shared Function EscapeQuotes(ByVal value As Object) As String
		Return Replace("" & value, "'", "''")
	End Function
End Class
