' Records an internal stock transfer between batches inside a connection and transaction that the
' caller supplies. The one shared function first decides whether to merge into an existing
' destination batch or to create a new one. It then writes a negative transfer row for the source
' batch and a positive one for the destination through ProductSaleInformation. Next it adjusts
' Stock and FreeStock on the batches and recomputes each changed batch's stock value with the
' ItemCostPercentage option. Finally it refreshes the product's monthly ProductTrans statistics,
' and every read and write uses TempCon and TempTrans, so the caller decides whether to commit or
' roll back.
Imports System.Management
Imports System.Math


Imports Fennoren.DShopaid.GenericWrapper
Imports Fennoren.DShopaid.Data4Sql

Imports Microsoft.Win32
Imports DevExpress.XtraEditors
Imports DevExpress.XtraBars
Imports NZipLib
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports DevExpress.Utils
Imports DevExpress.Data


Imports Fennoren.DShopaid.ShopaidExceptions
Imports Fennoren.DShopaid.PrintSettings
Imports Fennoren.DShopaid.SalesBilling
Imports Fennoren.DShopaid.PrintSettingsDetail
Imports Fennoren.DShopaid.MachineTokens
Imports InwardCopies
Imports DShopaid.frmBarCodeConfiguration
Imports DShopaid.BarCodeConfiguration


Partial Public Class FormUtil

#Region "Update Functions"


#Region "ProductSaleInformation"
	''' <summary>
	''' Moves stock from FromBatch either into ToBatch (when merging) or into a newly numbered batch
	''' at ToLocation, with free quantity included for PackageId 1 or 6. An SQty of zero moves the
	''' whole source stock, unless ReferenceNumber is set, in which case the moved quantity is zero.
	''' No return value is assigned, so callers get Nothing; the results are only the database
	''' writes.
	''' </summary>
	Public Shared Function UpdateBatchAndIT(ByVal TempCon As IDbConnection, _
										ByVal TempTrans As IDbTransaction, _
										ByVal MergeBatch As Boolean, _
										ByVal ToLocation As Integer, _
										ByVal FromBatch As Long, _
										ByVal TempNo As Long, _
										ByVal SeriesName As String, _
										Optional ByVal ToBatch As Long = -1, _
										Optional ByVal SQty As Double = 0, _
										Optional ByVal SFreeQty As Double = 0, _
										Optional ByVal Remarks As String = "", _
										Optional ByVal Divcode As String = "", _
										Optional ByVal Mfrcode As String = "", _
										Optional ByVal Orderqty As Integer = 0, _
										Optional ByVal ReferenceNumber As String = "", _
										Optional ByVal ReferenceDate As Date = Nothing) As Object


		Dim approvalbasedinternaltransfer As Boolean = False

		Dim obBatch As Batch
		Dim nBatch As Batch
		Dim nNewBatchCode As Long
		Dim Batch As Batch
		Dim FreeQty, Qty As Double
		Dim Id As Integer
		Dim ProductTrans As ProductTrans

		Try

			' Reads ApprovalBasedInternalTransfer from option group 7. A non-empty ReferenceNumber
			' overrides it to False. When it stays True, merging is turned off, so the goods go to
			' a new batch that is saved locked.
			approvalbasedinternaltransfer = GetOptionParameter(7, "ApprovalBasedInternalTransfer", False, False, Nothing, Nothing, Nothing)

			If Not ReferenceNumber = "" Then
				approvalbasedinternaltransfer = False
			End If

			If approvalbasedinternaltransfer = True Then
				MergeBatch = False
			End If

#Region "Update FROM BATCH"
			' Merge path: the destination batch already exists, so it is loaded by ToBatch instead
			' of being created.
			If MergeBatch Then
				obBatch = New Batch("BatchCode= " & FromBatch & "", TempCon, TempTrans, False, False)
				' An explicit SQty is used when given. Otherwise the whole source Stock moves,
				' except when a ReferenceNumber is given, where the moved quantity is zero.
				If SQty > 0 Then
					Qty = SQty
				Else
					If Not ReferenceNumber = "" Then
						Qty = 0
					Else
						Qty = obBatch.Stock
					End If
				End If

				' Free quantity is worked out only for PackageId 1 or 6. For other packages
				' FreeQty keeps its default of zero and no Freequantity is set on the rows.
				If (PackageId = 1) Or (PackageId = 6) Then
					If SFreeQty > 0 Then
						FreeQty = SFreeQty
					Else
						If Not ReferenceNumber = "" Then
							FreeQty = 0
						Else
							FreeQty = obBatch.FreeStock
						End If
					End If
				End If

				'Taking the Freeqty into consideration..

				Dim obProductSaleInformation As New ProductSaleInformation(TempCon, TempTrans)
				With obProductSaleInformation
					' The outgoing and incoming rows both use TransferOut as their series type;
					' the sign of Quantity is what tells them apart.
					.SeriesTransID = ProductTransactionTypes.TransferOut
					.Terminalnumber = TerminalNo
					.Productcode = obBatch.ProductCode

					'Changed to with TerminalNumber to Cancel or Remove Item from Transfer Collect
					.BNumber = SeriesName & "01" & Format(Val(TempNo), "00000")
					' BillNumber keeps the numeric TempNo. The BNumber line above joins
					' SeriesName, a fixed 01 and TempNo padded to five digits, so SeriesName IT
					' with TempNo 42 gives IT0100042.
					.BillNumber = Val(TempNo)
					.SeriesName = SeriesName


					' Transactiondate is stored as a dd/MM/yy string of the current date. ITtime
					' is overwritten with the full date-time read through the connection, and it
					' is read again for each row.
					.Transactiondate = Format(GetDate(Nothing, Nothing, ""), "dd/MM/yy")

					ITtime = GetDateTime(TempCon, TempTrans)

					.Transactiontime = ITtime

					' Outgoing row: the quantities are negated so the source batch's movement
					' reads as stock leaving it.
					.Quantity = -Qty

					If (PackageId = 1) Or (PackageId = 6) Then
						.Freequantity = -FreeQty
					End If

					.Locationid = obBatch.LocationId
					.Batchcode = FromBatch
					If Not IsNothing(obBatch.BatchDescription) Then .Batchdescription = obBatch.BatchDescription
					.PurchasePrice = obBatch.PurchasePrice
					.PurchaseTaxCode = obBatch.PurchaseTaxCode

					.Rate = obBatch.SalePrice

					If Not IsDBNull(obBatch.ExpiryDate) Then
						' Expiry is copied only when it is not DBNull and is not one of the two
						' empty time-only Date values (midnight or noon on the minimum date).
						' Otherwise the row keeps its own default.
						If Not obBatch.ExpiryDate = CDate("#12:00:00 AM#") And Not obBatch.ExpiryDate = CDate("#12:00:00 PM#") Then .Expirydate = obBatch.ExpiryDate
					End If


					.Salestaxcode = obBatch.SalesTaxCode
					.Purchaseunit = obBatch.PurchaseUnit

					.Itemcost = obBatch.ItemCost
					.Saleunit = obBatch.SaleUnit

					.MRP = obBatch.MRP

					' The value is quantity times cost per purchase unit. For example, Quantity
					' -10, Itemcost 50 and Purchaseunit 10 give -50 here, and the matching
					' incoming row gets +50.
					.Transactionamount = .Quantity * .Itemcost / .Purchaseunit
					.Username = UserName
					.IsStatisticsUpdated = True
					.SalePrice = obBatch.SalePrice
					.DivisionCode = Divcode
					.ManufacturerCode = Mfrcode
					.Update()
				End With

				' The incoming row takes its prices, tax codes and expiry from the destination
				' batch, not from the source batch.
				nBatch = New Batch("BatchCode=" & ToBatch & "", TempCon, TempTrans, False, False)
				Dim obProductSaleInformationIn As New ProductSaleInformation(TempCon, TempTrans)
				With obProductSaleInformationIn
					.SeriesTransID = ProductTransactionTypes.TransferOut
					.Terminalnumber = TerminalNo
					.Productcode = nBatch.ProductCode

					'Changed to with TerminalNumber to Cancel or Remove Item from Transfer Collect
					.BNumber = SeriesName & "01" & Format(Val(TempNo), "00000")
					.BillNumber = Val(TempNo)
					.SeriesName = SeriesName
					.Transactiondate = Format(GetDate(Nothing, Nothing, ""), "dd/MM/yy")

					ITtime = GetDateTime(TempCon, TempTrans)
					.Transactiontime = ITtime

					.Quantity = Qty

					If (PackageId = 1) Or (PackageId = 6) Then
						.Freequantity = FreeQty
					End If


					' The incoming row is posted to ToLocation and ToBatch, while the outgoing row
					' used the source batch's own location.
					.Locationid = ToLocation
					.Batchcode = ToBatch
					If Not IsNothing(nBatch.BatchDescription) Then .Batchdescription = nBatch.BatchDescription
					.PurchasePrice = nBatch.PurchasePrice
					.PurchaseTaxCode = nBatch.PurchaseTaxCode


					If Not IsDBNull(nBatch.ExpiryDate) Then
						If Not nBatch.ExpiryDate = CDate("#12:00:00 AM#") And Not nBatch.ExpiryDate = CDate("#12:00:00 PM#") Then .Expirydate = nBatch.ExpiryDate
					End If

					.Rate = nBatch.SalePrice


					.Salestaxcode = nBatch.SalesTaxCode
					.Purchaseunit = nBatch.PurchaseUnit
					.Itemcost = nBatch.ItemCost
					.Saleunit = nBatch.SaleUnit
					.SalePrice = nBatch.SalePrice

					.MRP = nBatch.MRP

					.Transactionamount = .Quantity * .Itemcost / .Purchaseunit

					.Username = UserName
					.IsStatisticsUpdated = True

					If Not Remarks = "" Then
						.Remarks = Remarks
					End If

					'initialisation of Divcode n Mfrcode
					.DivisionCode = Divcode
					.ManufacturerCode = Mfrcode


					' A non-zero Orderqty is stored in DiscountStock, and only on the incoming
					' row.
					If Not Orderqty = 0 Then .DiscountStock = Orderqty

					' ReferenceNumber and ReferenceDate are set only on the incoming row, and only
					' when a reference is given.
					If Not ReferenceNumber = "" Then
						.ReferenceNumber = ReferenceNumber
						.ReferenceDate = ReferenceDate
					End If

					' FreeBatchCode links the incoming row back to the batch it came from.
					.FreeBatchCode = FromBatch
					.Update()

				End With

				' Destination stock grows by the moved amounts before it is saved.
				' UpdateStockValue then recomputes its stock value by batch code with the
				' ItemCostPercentage option.
				nBatch.Stock += Qty
				If (PackageId = 1) Or (PackageId = 6) Then
					nBatch.FreeStock += FreeQty
				End If

				nNewBatchCode = nBatch.BatchCode
				nBatch.Update()
				Batch.UpdateStockValue(nNewBatchCode, CDbl(GetOptionParameter(1, "ItemCostPercentage", False, False, Nothing, Nothing, Nothing)), TempCon, TempTrans)


				' With SQty, only the moved amounts come off the source. For packages other than 1
				' or 6, the free amount is taken off Stock instead of FreeStock. For example,
				' Stock 30, Qty 10 and PackageId 1 leave Stock 20.
				If SQty > 0 Then
					'if normal internal mode, deduct the qty and free qty
					If (PackageId = 1) Or (PackageId = 6) Then
						obBatch.Stock -= Qty
					Else
						obBatch.Stock -= (Qty + FreeQty)
					End If
					If (PackageId = 1) Or (PackageId = 6) Then
						obBatch.FreeStock -= FreeQty
					End If
				Else
					' Without SQty and without a reference, the whole batch has moved, so both
					' counts are emptied. With a reference, the counts are written back unchanged.
					If ReferenceNumber = "" Then
						obBatch.Stock = 0
						obBatch.FreeStock = 0
					Else
						obBatch.Stock = obBatch.Stock
						obBatch.FreeStock = obBatch.FreeStock
					End If
				End If
				' Id keeps the product code for the monthly statistics update after the branches.
				' nNewBatchCode is reused to pass the source batch code to UpdateStockValue.
				Id = obBatch.ProductCode
				nNewBatchCode = obBatch.BatchCode
				obBatch.Update()
				Batch.UpdateStockValue(nNewBatchCode, CDbl(GetOptionParameter(1, "ItemCostPercentage", False, False, Nothing, Nothing, Nothing)), TempCon, TempTrans)


			Else
#Region "known batch trans"
				' New-batch path: the destination is a fresh batch copied from the source. It is
				' used when merging is off or approval is required.
				obBatch = New Batch("BatchCode=" & FromBatch & "", TempCon, TempTrans, False, False)
				Id = obBatch.ProductCode
				If SQty > 0 Then
					Qty = SQty
				Else
					If Not ReferenceNumber = "" Then
						Qty = 0
					Else
						Qty = obBatch.Stock
					End If
				End If

				If (PackageId = 1) Or (PackageId = 6) Then
					If SFreeQty > 0 Then
						FreeQty = SFreeQty
					Else
						If Not ReferenceNumber = "" Then
							FreeQty = 0
						Else
							FreeQty = obBatch.FreeStock
						End If
					End If
				End If
				'Taking the FreeQty into Consideration...

				Dim obProductSaleInformation As New ProductSaleInformation(TempCon, TempTrans)
				With obProductSaleInformation
					.SeriesTransID = ProductTransactionTypes.TransferOut
					.Terminalnumber = TerminalNo
					.Productcode = obBatch.ProductCode

					'Changed to with TerminalNumber to Cancel or Remove Item from Transfer Collect
					.BNumber = SeriesName & "01" & Format(Val(TempNo), "00000")
					.BillNumber = Val(TempNo)
					.SeriesName = SeriesName
					.Transactiondate = Format(GetDate(Nothing, Nothing, ""), "dd/MM/yy")

					ITtime = GetDateTime(TempCon, TempTrans)
					.Transactiontime = ITtime
					' Same outgoing row as in the merge path, except that DivisionCode and
					' ManufacturerCode are not set and expiry is set last.
					.Quantity = -Qty
					If (PackageId = 1) Or (PackageId = 6) Then
						.Freequantity = -FreeQty
					End If
					.Locationid = obBatch.LocationId
					.Batchcode = FromBatch
					If Not IsNothing(obBatch.BatchDescription) Then .Batchdescription = obBatch.BatchDescription
					.PurchasePrice = obBatch.PurchasePrice
					.PurchaseTaxCode = obBatch.PurchaseTaxCode
					.Rate = obBatch.SalePrice
					.Salestaxcode = obBatch.SalesTaxCode
					.Purchaseunit = obBatch.PurchaseUnit

					.Itemcost = obBatch.ItemCost
					.Saleunit = obBatch.SaleUnit
					.MRP = obBatch.MRP

					.Transactionamount = .Quantity * .Itemcost / .Purchaseunit

					.Username = UserName
					.IsStatisticsUpdated = True
					.SalePrice = obBatch.SalePrice

					If Not IsDBNull(obBatch.ExpiryDate) Then
						If Not obBatch.ExpiryDate = CDate("#12:00:00 AM#") And Not obBatch.ExpiryDate = CDate("#12:00:00 PM#") Then .Expirydate = obBatch.ExpiryDate
					End If
					.Update()
				End With


				'Updating the Product Sale Information record for the TO BATCH

				nNewBatchCode = Batch.GetLastBatchCode(TempCon, TempTrans) + 1

				' The new batch code above is the highest existing code plus one, read inside
				' TempTrans. This incoming row is written with that code before the batch itself
				' is inserted, and all its prices and codes come from the source batch.
				Dim obProductSaleInformationIn As New ProductSaleInformation(TempCon, TempTrans)
				With obProductSaleInformationIn
					.SeriesTransID = ProductTransactionTypes.TransferOut
					.Terminalnumber = TerminalNo
					.Productcode = obBatch.ProductCode

					'Changed to with TerminalNumber to Cancel or Remove Item from Transfer Collect
					.BNumber = SeriesName & "01" & Format(Val(TempNo), "00000")
					.BillNumber = Val(TempNo)
					.SeriesName = SeriesName
					.Transactiondate = Format(GetDate(Nothing, Nothing, ""), "dd/MM/yy")

					ITtime = GetDateTime(TempCon, TempTrans)
					.Transactiontime = ITtime

					.Quantity = Qty
					If (PackageId = 1) Or (PackageId = 6) Then
						.Freequantity = FreeQty
					End If

					.Locationid = ToLocation
					.Batchcode = nNewBatchCode
					If Not IsNothing(obBatch.BatchDescription) Then .Batchdescription = obBatch.BatchDescription
					.PurchasePrice = obBatch.PurchasePrice
					.PurchaseTaxCode = obBatch.PurchaseTaxCode
					.Rate = obBatch.SalePrice
					.Salestaxcode = obBatch.SalesTaxCode
					.Purchaseunit = obBatch.PurchaseUnit

					.Itemcost = obBatch.ItemCost
					.Saleunit = obBatch.SaleUnit
					.MRP = obBatch.MRP

					.Transactionamount = .Quantity * .Itemcost / .Purchaseunit

					.Username = UserName
					.IsStatisticsUpdated = True
					.SalePrice = obBatch.SalePrice

					If Not Remarks = "" Then
						.Remarks = Remarks
					End If

					If Not IsDBNull(obBatch.ExpiryDate) Then
						If Not obBatch.ExpiryDate = CDate("#12:00:00 AM#") And Not obBatch.ExpiryDate = CDate("#12:00:00 PM#") Then .Expirydate = obBatch.ExpiryDate
					End If
					If Not Orderqty = 0 Then .DiscountStock = Orderqty

					If Not ReferenceNumber = "" Then
						.ReferenceNumber = ReferenceNumber
						.ReferenceDate = ReferenceDate
					End If

					.FreeBatchCode = FromBatch
					.Update()
				End With


				' The new batch is created only when stock actually moves, meaning an explicit
				' SQty or a whole-batch move with no reference. With a reference and no SQty, only
				' the two zero-quantity rows are written.
				If SQty > 0 Or ReferenceNumber = "" Then
					Batch = New Batch(TempCon, TempTrans)
					With Batch
						.BatchCode = nNewBatchCode
						.ProductCode = obBatch.ProductCode
						If Not IsNothing(obBatch.BatchDescription) Then .BatchDescription = obBatch.BatchDescription

						' For PackageId 1 or 6, Stock and FreeStock are kept apart. Otherwise
						' Stock includes the free amount, so Qty 10 with SFreeQty 2 gives Stock 12
						' and FreeStock 2.
						If SQty > 0 Then
							If (PackageId = 1) Or (PackageId = 6) Then
								.FreeStock = SFreeQty
								.Stock = Qty
							Else
								.Stock = Qty + SFreeQty
								.FreeStock = SFreeQty
							End If
						Else
							If Not ReferenceNumber = "" Then
								.Stock = 0
								.FreeStock = 0
							Else
								' Whole-batch move: the new batch takes the source's full Stock
								' and FreeStock.
								.Stock = obBatch.Stock
								.FreeStock = obBatch.FreeStock
							End If
						End If
						' The other stock counts (DisStock, temporary, godown and van) are copied
						' from the source as they are; they are not split by the moved quantity.
						.DisStock = obBatch.DisStock


						.TemporaryStock = obBatch.TemporaryStock
						.DCTemporaryStock = obBatch.DCTemporaryStock
						.GodownStock = obBatch.GodownStock
						.VanStock = obBatch.VanStock

						' Each date is copied as a dd/MM/yy string, and only when it is not the
						' empty midnight or noon value, which is the same test used for the row
						' expiry.
						If Not CDate(obBatch.ExpiryDate) = CDate("#12:00:00 AM#") And Not CDate(obBatch.ExpiryDate) = CDate("#12:00:00 PM#") Then .ExpiryDate = Format(obBatch.ExpiryDate, "dd/MM/yy")
						.PurchaseTaxCode = obBatch.PurchaseTaxCode
						.PurchasePrice = obBatch.PurchasePrice
						.PurchaseUnit = obBatch.PurchaseUnit
						.SalesTaxCode = obBatch.SalesTaxCode
						.SalePrice = obBatch.SalePrice
						.SaleUnit = obBatch.SaleUnit
						.MRP = obBatch.MRP
						.TaxAmount = obBatch.TaxAmount
						.SurchargeBeforeTax = obBatch.SurchargeBeforeTax

						.SurchargeAfterTax = obBatch.SurchargeAfterTax
						.ItemCost = obBatch.ItemCost
						.Margin = obBatch.Margin
						.MarginOnCost = obBatch.MarginOnCost
						.MarginOnSale = obBatch.MarginOnSale
						.MarginWithoutFreeOnCost = obBatch.MarginWithoutFreeOnCost

						.MarginWithoutFreeOnSale = obBatch.MarginWithoutFreeOnSale
						.PreviousMargin = obBatch.PreviousMargin
						If Not obBatch.SupplierCode = Nothing Then
							If Not obBatch.SupplierCode = Nothing Then .SupplierCode = obBatch.SupplierCode
						End If

						If Not obBatch.InvoiceNumber = Nothing Then .InvoiceNumber = obBatch.InvoiceNumber


						If Not CDate(obBatch.InvoiceDate) = CDate("#12:00:00 AM#") And Not CDate(obBatch.InvoiceDate) = CDate("#12:00:00 PM#") Then _
						.InvoiceDate = Format(obBatch.InvoiceDate, "dd/MM/yy")
						.GrnNumber = obBatch.GrnNumber
						If Not CDate(obBatch.GrnDate) = CDate("#12:00:00 AM#") And Not CDate(obBatch.GrnDate) = CDate("#12:00:00 PM#") Then _
						.GrnDate = Format(obBatch.GrnDate, "dd/MM/yy")

						.Rate1 = obBatch.Rate1
						.Rate2 = obBatch.Rate2

						.ConsumerOffer = obBatch.ConsumerOffer
						If Not obBatch.OfferDescription Is Nothing Then .OfferDescription = obBatch.OfferDescription

						If Not CDate(obBatch.LastReceivedDate) = CDate("#12:00:00 AM#") And Not CDate(obBatch.LastReceivedDate) = CDate("#12:00:00 PM#") Then _
						.LastReceivedDate = Format(obBatch.LastReceivedDate, "dd/MM/yy")
						If Not CDate(obBatch.LastSaleDate) = CDate("#12:00:00 AM#") And Not CDate(obBatch.LastSaleDate) = CDate("#12:00:00 PM#") Then _
						.LastSaleDate = Format(obBatch.LastSaleDate, "dd/MM/yy")
						If Not CDate(obBatch.FirstRecivedDate) = CDate("#12:00:00 AM#") And Not CDate(obBatch.FirstRecivedDate) = CDate("#12:00:00 PM#") Then _
						.FirstRecivedDate = Format(obBatch.FirstRecivedDate, "dd/MM/yy")
						If Not CDate(obBatch.FirstSoldDate) = CDate("#12:00:00 AM#") And Not CDate(obBatch.FirstSoldDate) = CDate("#12:00:00 PM#") Then _
						.FirstSoldDate = Format(obBatch.FirstSoldDate, "dd/MM/yy")
						.ExciseDuty = obBatch.ExciseDuty
						.RetailPrice = obBatch.RetailPrice
						.RetailMargin = obBatch.RetailMargin

						If Not CDate(obBatch.ManufacturingDate) = CDate("#12:00:00 AM#") And Not CDate(obBatch.ManufacturingDate) = CDate("#12:00:00 PM#") Then _
						.ManufacturingDate = Format(obBatch.ManufacturingDate, "dd/MM/yy")
						' The new batch belongs to ToLocation, has an empty sub-location and
						' starts unlocked.
						.LocationId = ToLocation

						.SubLocation = ""
						.IsLocked = False
						.ConvFactor = obBatch.ConvFactor

						'Initializing the columns FSF, Gross & Net at Cost, Tax and CST at Cost
						.FSF = obBatch.FSF
						.CSTStkValue = obBatch.CSTStkValue

						.GrsStkValueatCost = obBatch.GrsStkValueatCost
						.GrsStkValueatSale = obBatch.GrsStkValueatSale

						.GrsStkValueatPurchase = obBatch.GrsStkValueatPurchase

						.TaxStkValueatCost = obBatch.TaxStkValueatCost
						.TaxStkValueatSale = obBatch.TaxStkValueatSale

						.TaxStkValueatPurchase = obBatch.TaxStkValueatPurchase
						.NetStkValueatCost = obBatch.NetStkValueatCost
						.NetStkValueatSale = obBatch.NetStkValueatSale

						.NetStkValueatPurchase = obBatch.NetStkValueatPurchase
						' The stock value figures copied from the source are recomputed here for
						' the new batch's own stock with the ItemCostPercentage option. This
						' happens before any lock is applied and before the batch is saved.
						.UpdateStockValue(CDbl(GetOptionParameter(1, "ItemCostPercentage", False, False, Nothing, Nothing, Nothing)))


						'Lock the Batch if the transfer needs approval
						If approvalbasedinternaltransfer = True Then
							' Transfers that need approval save the new batch locked, with lock
							' type INTERNALTRANSFER.
							.IsLocked = True
							.BatchLockType = BatchLockType.INTERNALTRANSFER
						End If

						.Update()

					End With

					' Without an explicit quantity the whole batch moved, so both Stock and
					' FreeStock are cleared here.
					If SQty > 0 Then

						' With SQty, the free amount always comes off FreeStock. For packages
						' other than 1 or 6 it also comes off Stock, which matches how the new
						' batch's Stock was filled.
						If (PackageId = 1) Or (PackageId = 6) Then
							obBatch.Stock -= Qty
							obBatch.FreeStock -= SFreeQty
						Else
							obBatch.Stock -= (Qty + SFreeQty)
							obBatch.FreeStock -= SFreeQty
						End If
					Else
						obBatch.Stock = 0
						obBatch.FreeStock = 0
					End If

					' The source batch is saved and its stock value is recomputed, with
					' nNewBatchCode reused to hold the source batch code.
					nNewBatchCode = obBatch.BatchCode
					Id = obBatch.ProductCode

					obBatch.Update()
					Batch.UpdateStockValue(nNewBatchCode, CDbl(GetOptionParameter(1, "ItemCostPercentage", False, False, Nothing, Nothing, Nothing)), TempCon, TempTrans)

				End If

#End Region

			End If

			Try

				' Loads the product's statistics row for the current month. It is keyed by
				' ProductCode and by MonthOfStatistics in MM/01/yy form.
				ProductTrans = New ProductTrans("ProductCode=" & CStr(Id) & " and MonthOfStatistics='" & Format(GetDate(Nothing, Nothing, ""), "MM/01/yy") & "'", TempCon, TempTrans, True)
				Exit Try
			Catch ex As Exception

				' Any exception from the load is taken to mean the month's row is missing.
				' CreateProductTrans inserts it and the load is tried again, so a second failure
				' goes to the outer handlers.
				CreateProductTrans(GetDate(Nothing, Nothing, ""), Id, TempCon, TempTrans, Nothing, True)
				ProductTrans = New ProductTrans("ProductCode=" & CStr(Id) & " and MonthOfStatistics='" & Format(GetDate(Nothing, Nothing, ""), "MM/01/yy") & "'", TempCon, TempTrans, True)

			End Try

			' Recomputes the month's stock value for the product. The period here is built day
			' first as 01/MM/yy, unlike the MM/01/yy key used for the lookup.
			ProductTrans.UpdateStockValue(Format(GetDate(Nothing, Nothing, ""), "01/MM/yy"), Id, TempCon, TempTrans)
#End Region

		Catch exFailedUpdate As UpdationFailedException
			' Both handlers rethrow and swallow nothing, so rolling back TempTrans on failure is
			' left to the caller.
			Throw exFailedUpdate

		Catch exANY As Exception
			Throw exANY
		End Try

	End Function

#End Region

#End Region

End Class
