' Deducts stock for the inputs of a product's recipe, descending into nested recipes, and also
' holds small role and error-log helpers. UpdateStock4RecipeProducts keeps a stack of product
' codes. For each popped code it reads the recipe header and its input lines. For each
' raw-material input it reduces batch stock, writes an unbilled ProductSaleInformation row, and
' adjusts the monthly ProductTrans rows. Other inputs whose production type qualifies go back on
' the stack. All database work runs on the caller's connection and transaction, while the log and
' role helpers use UserCon.
Imports Fennoren.DShopaid
Imports Fennoren.DShopaid.Data4Sql

Imports System.Collections.Generic
Imports Fennoren.DSysUtils
Imports Fennoren.DSysUtils.DError
#Region " Imports Declarations "
Imports System.Data.SqlClient
Imports System.Runtime.InteropServices

#End Region
Partial Public Class Util


#Region " Stock Transactions"
    ''' <summary>
    ''' Returns "SUCCESS" or an error text instead of throwing, and never commits or rolls back
    ''' Trans. When it returns a message part way through, the batch, sale and monthly writes
    ''' already made stay pending in Trans. Queued sub-recipe products are processed with the same
    ''' ReduceQty multiplier as the top product.
    ''' </summary>
    Public Shared Function UpdateStock4RecipeProducts(ByVal PCode As Int32, ByVal TransCon As IDbConnection,
                                                      ByVal Trans As IDbTransaction, ByVal BNumber As String, _
                       ByVal BillDate As Date, ByVal SeriesTransID As Integer, ByVal Transactiontime As Date, _
                       ByVal SeriesName As String, ByVal BillNumber As String, ByVal BillSeries As String, _
                       ByVal TerminalNo As Integer, ByVal TaxAfterDiscount As Boolean, ByVal ReduceQty As Double) As String



        ' Every pass of the outer loop either sets sResult to "SUCCESS" or returns, so the empty
        ' start value is never returned.
        Dim sResult As String = "", sSql As String = "", Ds2 As New DataSet()
        Dim i1 As Integer
        Dim objbatch As Fennoren.DShopaid.Data4Sql.Batch
        Dim Batchcode As Integer
        Dim Batchdescription As String
        Dim Retailerprice As Double
        Dim batchLocationId As Integer
        Dim Purchasetaxcode As Integer
        Dim Purchaseprice As Double
        Dim mrp As Double
        Dim Saleunit As Double
        Dim SalePrice As Double
        Dim Salestaxcode As Integer
        Dim Expirydate As Date
        Dim Costprice As Double
        Dim Purchaseunit As Double
        Dim m As Integer
        Dim Batchds As DataSet, i As Integer

        ' Work list of products whose recipes still need expanding. It starts with PCode and grows
        ' when an input is itself a producible product.
        Dim PCodes As New Stack(Of Integer)


        Try
            PCodes.Push(PCode)

            While PCodes.Count > 0

                m = PCodes.Pop
                Ds2 = New DataSet
                ' The first column of the first matching header row is used as the recipe code.
                ' Only one recipe per output product is considered.
                sSql = "Select * from RecipeHeader where BaseOutputProduct=" & m

                Ds2 = GetDataSet4Query(sSql, TransCon, Trans)

                Dim ds1 As New DataSet

                If Ds2.Tables.Count > 0 Then

                    If Ds2.Tables(0).Rows.Count > 0 Then

                        ' No header row, or a recipe code of zero or less, means the product has
                        ' no recipe. That case counts as success with nothing deducted.
                        If Val(Ds2.Tables(0).Rows(0).Item(0)) > 0 Then
                            Try

                                ' Only input lines (InputOrOutput = 0) are read, and a line naming
                                ' the output product itself is excluded. Later code uses column 2
                                ' of each row as the input's product code and column 3 as its
                                ' quantity per unit of output.
                                sSql = "select * from RecipeDetails where RecipeCode = " & Val(Ds2.Tables(0).Rows(0).Item(0)) & " and (InputOrOutput = " & _
                                             "0 and ProductCode <> " & m & ")"

                                ds1 = GetDataSet4Query(sSql, TransCon, Trans)
                                If ds1.Tables.Count > 0 Then
                                    If ds1.Tables(0).Rows.Count > 0 Then
                                        For i1 = 0 To ds1.Tables(0).Rows.Count - 1

                                            ' A raw-material input has its stock deducted here.
                                            ' Any other input goes to the Else branch, where it
                                            ' may be queued for recipe expansion.
                                            If (IsRawMaterial(Val(ds1.Tables(0).Rows(i1).Item(2)), TransCon, Trans)) = True Then
                                                Dim b4neg As Boolean = False
                                                Dim newbatch As Boolean = False
                                                Dim r As New Fennoren.DShopaid.Data4Sql.Product("ProductCode=" & Val(ds1.Tables(0).Rows(i1).Item(2)), TransCon, Trans, False)
                                                ' The requirement is the line quantity times
                                                ' ReduceQty, so 2.5 per unit with ReduceQty 4 needs
                                                ' 10. If that exceeds TotalStock, the product must
                                                ' allow negative stock, or the whole call fails with
                                                ' a message.
                                                If (Val(ds1.Tables(0).Rows(i1).Item(3)) * ReduceQty) > r.TotalStock Then

                                                    If r.DoNotCheckStock = True Then
                                                        b4neg = True
                                                    Else
                                                        Return "Stock Not Exists For Recipe Product : " & ds1.Tables(0).Rows(i1).Item(2).ToString & " - " & r.ProductName
                                                    End If
                                                Else

                                                    b4neg = False
                                                    newbatch = True

                                                End If



                                                ' These values are reset for each input so that the
                                                ' sale row never carries batch details from the
                                                ' previous input when no batch row is found.
                                                Batchcode = 0
                                                Batchdescription = ""
                                                Purchaseunit = 0
                                                batchLocationId = 0
                                                Purchasetaxcode = 0
                                                Purchaseprice = 0
                                                mrp = 0
                                                Saleunit = 0
                                                SalePrice = 0
                                                Retailerprice = 0
                                                Salestaxcode = 0
                                                Costprice = 0
                                                Expirydate = Nothing

                                                ' When stock may go negative, only the lowest-coded
                                                ' batch is read, whatever its stock. The whole
                                                ' requirement comes off that batch.
                                                If b4neg = True Then
                                                    Batchds = GetDataSet4Query("Select top 1 * from Batches where ProductCode=" & Val(ds1.Tables(0).Rows(i1).Item(2)) & " Order by BatchCode", TransCon, Trans)
                                                End If
                                                ' When stock is sufficient, only batches still
                                                ' holding stock are read, lowest BatchCode first.
                                                ' Deduction walks them in that order.
                                                If newbatch = True Then
                                                    Batchds = GetDataSet4Query("Select * from Batches where ProductCode=" & Val(ds1.Tables(0).Rows(i1).Item(2)) & " and Stock > 0 Order by BatchCode", TransCon, Trans)
                                                End If

                                                ' The remaining quantity left to take from batches.
                                                ' It is consumed across the loop below.
                                                Dim qtytoreduce As Double = (Val(ds1.Tables(0).Rows(i1).Item(3)) * ReduceQty)
                                                If Batchds.Tables.Count > 0 Then

                                                    If Batchds.Tables(0).Rows.Count > 0 Then

                                                        '=========================================
                                                        For i = 0 To Batchds.Tables(0).Rows.Count - 1
                                                            ' The sale row describes the first batch read, even
                                                            ' when the quantity is spread over several batches.
                                                            If i = 0 Then
                                                                Batchcode = Val(Batchds.Tables(0).Rows(i).Item("BatchCode"))
                                                                Batchdescription = Batchds.Tables(0).Rows(i).Item("BatchDescription")
                                                                Purchaseunit = Val(Batchds.Tables(0).Rows(i).Item("PurchaseUnit"))
                                                                batchLocationId = Val(Batchds.Tables(0).Rows(i).Item("LocationId"))
                                                                Purchasetaxcode = Val(Batchds.Tables(0).Rows(i).Item("PurchaseTaxCode"))
                                                                Purchaseprice = Val(Batchds.Tables(0).Rows(i).Item("PurchasePrice"))
                                                                mrp = Val(Batchds.Tables(0).Rows(i).Item("MRP"))
                                                                Saleunit = Val(Batchds.Tables(0).Rows(i).Item("SaleUnit"))
                                                                SalePrice = Val(Batchds.Tables(0).Rows(i).Item("SalePrice"))
                                                                Salestaxcode = Val(Batchds.Tables(0).Rows(i).Item("salestaxcode"))
                                                                Costprice = Val(Batchds.Tables(0).Rows(i).Item("ItemCost"))
                                                                If Not IsDBNull(Batchds.Tables(0).Rows(i).Item("RetailPrice")) Then
                                                                    Retailerprice = Val(Batchds.Tables(0).Rows(i).Item("RetailPrice"))
                                                                End If
                                                                If Not IsDBNull(Batchds.Tables(0).Rows(i).Item("ExpiryDate")) Then

                                                                    Expirydate = Batchds.Tables(0).Rows(i).Item("ExpiryDate")


                                                                End If
                                                            End If

                                                            If qtytoreduce > 0 Then

                                                                ' The test compares this batch's stock with the
                                                                ' remaining qtytoreduce.
                                                                ' When it passes, or stock may go negative, the
                                                                ' whole remainder comes off this batch and the loop
                                                                ' stops, so only in the negative case can the batch
                                                                ' end below zero.
                                                                If Val(Batchds.Tables(0).Rows(i).Item("Stock")) >= qtytoreduce Or b4neg = True Then

                                                                    objbatch = New Batch("ProductCode=" & Val(ds1.Tables(0).Rows(i1).Item(2)) & " and BatchCode=" & Val(Batchds.Tables(0).Rows(i).Item("BatchCode")), TransCon, Trans, False, False)

                                                                    objbatch.Stock = objbatch.Stock - qtytoreduce

                                                                    ' The ItemCostPercentage option is passed to
                                                                    ' UpdateStockValue before each batch is saved. Every
                                                                    ' batch touched is saved the same way.
                                                                    objbatch.UpdateStockValue(CDbl(GetOptionParameter(1, "ItemCostPercentage", False, False, Nothing, Nothing, Nothing)))
                                                                    objbatch.Update()
                                                                    Exit For
                                                                Else
                                                                    ' Handles a batch with less stock than remains.
                                                                    ' Needing 10 from batches holding 4, 3 and 8 empties
                                                                    ' the first (6 left) and the second (3 left). The
                                                                    ' third then passes the test above and drops to 5.
                                                                    objbatch = New Batch("ProductCode=" & Val(ds1.Tables(0).Rows(i1).Item(2)) & " and BatchCode=" & Val(Batchds.Tables(0).Rows(i).Item("BatchCode")), TransCon, Trans, False, False)

                                                                    ' The batch is reloaded, and its current Stock
                                                                    ' decides the split rather than the value read in
                                                                    ' the query.
                                                                    If objbatch.Stock <= qtytoreduce Then
                                                                        qtytoreduce = qtytoreduce - objbatch.Stock
                                                                        objbatch.Stock = 0
                                                                    Else
                                                                        objbatch.Stock = objbatch.Stock - qtytoreduce
                                                                        qtytoreduce = 0
                                                                    End If

                                                                    objbatch.UpdateStockValue(CDbl(GetOptionParameter(1, "ItemCostPercentage", False, False, Nothing, Nothing, Nothing)))
                                                                    objbatch.Update()

                                                                End If

                                                            End If
                                                        Next
                                                    End If
                                                End If
                                                ' Records the raw-material consumption as an
                                                ' unbilled sale line with zero tax and value. The
                                                ' quantity is the full requirement.
                                                Dim pts As New Fennoren.DShopaid.Data4Sql.ProductSaleInformation(TransCon, Trans)
                                                pts.Productcode = Val(ds1.Tables(0).Rows(i1).Item(2))
                                                pts.IsBilledItem = False
                                                pts.Transactionvalidity = 0
                                                pts.SeriesTransID = SeriesTransID
                                                pts.Transactiondate = BillDate
                                                pts.Transactiontime = Transactiontime
                                                pts.Producttype = r.ProductType
                                                pts.Schedulecode = r.ScheduleCode
                                                pts.Batchcode = Batchcode
                                                pts.SeriesName = SeriesName
                                                pts.Batchdescription = Batchdescription
                                                pts.Purchaseunit = Purchaseunit
                                                pts.Locationid = batchLocationId
                                                pts.PurchaseTaxCode = Purchasetaxcode
                                                pts.PurchasePrice = Purchaseprice
                                                pts.Rate = mrp
                                                pts.Saleunit = Saleunit
                                                pts.Salestaxcode = Salestaxcode
                                                pts.Quantity = Val(ds1.Tables(0).Rows(i1).Item(3)) * ReduceQty  'Do not check this no matter what........
                                                pts.Taxamount = 0
                                                pts.Transactionamount = 0
                                                pts.MRP = mrp
                                                pts.SalePrice = SalePrice
                                                pts.Itemcost = Costprice
                                                pts.RetailerPrice = Retailerprice
                                                pts.Purchaseunit = Purchaseunit
                                                pts.CostOfSales = 0
                                                pts.Taxid = r.TaxId
                                                pts.DivisionCode = r.DivisionCode
                                                pts.ManufacturerCode = r.ManufacturerCode
                                                pts.Discounteligible = IIf(r.CashDiscountEligibility = True, -1, 0)
                                                If Not r.AlternateProductCode = Nothing Then
                                                    pts.Productalternatecodes = r.AlternateProductCode
                                                End If
                                                ' This overrides the SeriesName set from the
                                                ' SeriesName argument above, so BillSeries is what
                                                ' gets saved.
                                                pts.SeriesName = BillSeries
                                                pts.BNumber = BNumber
                                                ' A BillNumber that is not numeric makes CInt throw.
                                                ' The inner Catch then returns the exception text,
                                                ' after batch stock has already been changed.
                                                pts.BillNumber = CInt(BillNumber)
                                                ' Expirydate stays at the default Date value unless
                                                ' a batch supplied one. The midnight comparison
                                                ' therefore writes an expiry only when a real date
                                                ' was read.
                                                If Not IsDBNull(Expirydate) Then
                                                    If IsDate(Expirydate) And Expirydate <> CDate("12:00:00 AM") Then
                                                        pts.Expirydate = Expirydate
                                                    End If
                                                End If

                                                pts.Terminalnumber = TerminalNo
                                                pts.Username = Util.UserName
                                                Dim n As NetAmount = CalcUtil.ComputeNetSales(Val(ds1.Tables(0).Rows(i1).Item(3)), mrp, mrp, Saleunit, Purchaseunit, Purchasetaxcode, Salestaxcode, TaxAfterDiscount, 0, 0, 0, False, 0, 0, 0, False, 0, False)
                                                pts.Taxamount = 0
                                                pts.Transactionamount = 0


                                                ' A missing division or manufacturer code is stored
                                                ' as "0" rather than left empty.
                                                If r.DivisionCode Is Nothing Then
                                                    pts.DivisionCode = CStr(0)
                                                Else
                                                    pts.DivisionCode = r.DivisionCode
                                                End If
                                                If r.ManufacturerCode Is Nothing Then
                                                    pts.ManufacturerCode = CStr(0)
                                                Else
                                                    pts.ManufacturerCode = r.ManufacturerCode
                                                End If
                                                pts.Update()

                                                'Update sale in producttrans
                                                Dim Pdate As Date = BillDate
                                                ' Steps one month at a time from the bill date up to
                                                ' the current month, so a back-dated sale also
                                                ' adjusts every later month's statistics row. A bill
                                                ' on 15 Mar read on 10 May touches Mar, Apr and May.
                                                While DateSerial(Year(Pdate), Month(Pdate), 1) <= GetDate(Nothing, Nothing, "")
                                                    ' Monthly statistics rows are keyed by product and
                                                    ' the first day of the month, built here from
                                                    ' Pdate's month and year.
                                                    Dim qwhere As String = "Productcode = " & Val(ds1.Tables(0).Rows(i1).Item(2)) & " and MonthofStatistics = '" & CDate(Format(Pdate, "MM/01/yy")) & "'"

                                                    Dim pt As Fennoren.DShopaid.Data4Sql.ProductTrans
                                                    Try
                                                        ' The month's row is created when it does not exist
                                                        ' and then read again. This way each month from the
                                                        ' bill date onward has a row to adjust.
                                                        pt = New Fennoren.DShopaid.Data4Sql.ProductTrans(qwhere, TransCon, Trans, True)
                                                    Catch ex As ProductTransNotFoundException
                                                        CreateProductTrans(Pdate, CInt(Val(ds1.Tables(0).Rows(i1).Item(2))), TransCon, Trans, Nothing, True)
                                                        pt = New Fennoren.DShopaid.Data4Sql.ProductTrans(qwhere, TransCon, Trans, True)
                                                    End Try

                                                    ' Any failure while adjusting a month is ignored.
                                                    ' That month is skipped, and the loop and the outer
                                                    ' deduction carry on.
                                                    Try

                                                        ' Closing stock drops by the consumed quantity in
                                                        ' the bill month and in every later month.
                                                        pt.StockInHand = pt.StockInHand - (Val(ds1.Tables(0).Rows(i1).Item(3)) * ReduceQty)

                                                        ' Months after the bill month also start lower,
                                                        ' because the consumption happened before they
                                                        ' opened.
                                                        If DateAndTime.Month(Pdate) <> DateAndTime.Month(BillDate) Or DateAndTime.Year(Pdate) <> DateAndTime.Year(BillDate) Then
                                                            pt.OpeningStock = pt.OpeningStock - (Val(ds1.Tables(0).Rows(i1).Item(3)) * ReduceQty)
                                                        End If


                                                        ' Only the bill's own month counts the consumption
                                                        ' as a sale and records the bill as the latest one.
                                                        If DateAndTime.Month(Pdate) = DateAndTime.Month(BillDate) And DateAndTime.Year(Pdate) = DateAndTime.Year(BillDate) Then

                                                            pt.SaleQuantity = pt.SaleQuantity + (Val(ds1.Tables(0).Rows(i1).Item(3)) * ReduceQty)
                                                            pt.LastBillNumber = BNumber
                                                            pt.LastBillDate = BillDate
                                                            pt.SaleTransactionCount = pt.SaleTransactionCount + 1

                                                        End If

                                                        pt.Update()
                                                        ' The month's stock value is recomputed after its
                                                        ' quantities are saved.
                                                        ProductTrans.UpdateStockValue(DateSerial(Year(Pdate), Month(Pdate), 1), CLng(Val(ds1.Tables(0).Rows(i1).Item(2))), TransCon, Trans)
                                                    Catch ex As Exception

                                                    End Try

                                                    ' Adding a month to a date like 31 Jan gives 28 or
                                                    ' 29 Feb. The loop test uses the first of the month,
                                                    ' so no month is skipped.
                                                    Pdate = DateAdd(DateInterval.Month, 1, Pdate)
                                                End While

                                            Else

                                                ' This input was not treated as raw material. It is
                                                ' expanded through its own recipe on a later pass,
                                                ' but only when its ProductTypeForProduction is 0 or
                                                ' 1.
                                                Dim r As New Fennoren.DShopaid.Data4Sql.Product("ProductCode=" & Val(ds1.Tables(0).Rows(i1).Item(2)), TransCon, Trans, False)

                                                If r.ProductTypeForProduction = 0 Or r.ProductTypeForProduction = 1 Then

                                                    PCodes.Push(CInt(Val(ds1.Tables(0).Rows(i1).Item(2))))

                                                End If
                                            End If


                                        Next

                                        ' Success is set only after every input line of this
                                        ' recipe is handled. A later queued product can still
                                        ' return an error.
                                        sResult = "SUCCESS"

                                    Else
                                        Return "Recipe Detail Not Found For Recipe Code : " & Ds2.Tables(0).Rows(0).Item(0)
                                    End If

                                Else
                                    Return "Recipe Detail Not Found For Recipe Code : " & Ds2.Tables(0).Rows(0).Item(0)
                                End If

                            Catch ex As Exception
                                Return ex.ToString
                            End Try
                        Else
                            ' A header whose recipe code is not positive is treated like a product
                            ' with no recipe.
                            sResult = "SUCCESS"
                        End If
                    Else
                        sResult = "SUCCESS"
                    End If
                Else
                    sResult = "SUCCESS"
                End If
            End While

            ' The value set by the last product popped from the stack.
            Return sResult

        Catch ex As Exception
            Return ex.ToString
        End Try


    End Function

#End Region

    '====================================
    Public Shared Function IsRawMaterial(ByVal PCode As Int32, ByVal TransCon As IDbConnection, ByVal Trans As IDbTransaction)
        ' Returns True when ProductTypeForProduction is 0, 1 or 2. Any other type returns False,
        ' and so does any exception, such as one raised when the product cannot be loaded.
        Try
            Dim p As New Fennoren.DShopaid.Data4Sql.Product("ProductCode=" & PCode, TransCon, Trans, False)

            If p.ProductTypeForProduction = 2 Or p.ProductTypeForProduction = 1 Or _
            p.ProductTypeForProduction = 0 Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Loads the role through UserCon outside any transaction and compares its name with
    ''' "Administrator", ignoring case.
    ''' </summary>
    Public Shared Function IsAdministrator(ByVal RoleId As Integer) As Boolean

        Dim objRole As Role
        Try
            objRole = New Role("RoleId = " & RoleId, UserCon, Nothing, False)
        Catch ex As Fennoren.DShopaid.RoleNotFoundException
            ' Nothing converts to False for a Boolean result, so an unknown role is not an
            ' administrator.
            Return Nothing
        End Try
        If UCase(objRole.Rolename) = UCase("Administrator") Then

            Return True
        Else
            Return False
        End If

    End Function


#Region " Error Log functions Currently used to post a message on the screen"




    ''' <summary>
    ''' Writes one SyncErrorLog row and returns True when it is saved, or False on any exception.
    ''' The caller's error is never rethrown.
    ''' </summary>
    Public Shared Function UpdateErrorDescInSyncErrorLogNew(ByVal con As IDbConnection, ByVal trans As IDbTransaction, ByVal ErrType As Integer, ByVal TransMaster As String, ByVal ErrorDesc As String, Optional ByVal TransDateTime As Date = #12:00:00 AM#) As Boolean
        Dim obj As Fennoren.DShopaid.Data4Sql.SyncErrorLog
        Try
            ' The row is written through UserCon with no transaction, so it is saved even if the
            ' caller's transaction is rolled back.
            obj = New SyncErrorLog(UserCon, Nothing)
            obj.ErrorType = ErrType
            obj.TransactionMaster = TransMaster
            obj.ErrorDescription = ErrorDesc
            ' The given TransDateTime is stored unless it matches the midnight value tested here.
            ' In that case the row is stamped with Date.Now.
            If Not TransDateTime = CDate("#12:00:00 AM#") And IsDate(TransDateTime) Then
                obj.ErrDate = TransDateTime
            Else
                obj.ErrDate = Date.Now
            End If
            obj.Update()
            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function

#End Region

End Class
