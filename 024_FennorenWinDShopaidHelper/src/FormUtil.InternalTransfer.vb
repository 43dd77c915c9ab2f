' Pairs each batch of a product at a source location with a batch at a target location, inside a
' connection and transaction the caller supplies and neither closes nor commits.
' UpdateInternalTransfer reads the source batches through a stored procedure. For each one it asks
' Batch.GetMatchedBatch for a target-location batch, passing the batch's fields and four "Differs"
' option flags. It then calls UpdateBatchAndIT with a found flag and either the matched batch code
' or -1. GetServerSettings is a separate lookup of a server parameter value by key.
Option Explicit On
Imports Fennoren
Imports Fennoren.DShopaid
Imports Fennoren.DShopaid.Data4Sql
Partial Public Class FormUtil
    ''' <summary>
    ''' Builds the filter text Parameterkey='key' with each single quote doubled, so a key such as
    ''' Tax'Rate becomes 'Tax''Rate' and stays one literal. It returns the Parametervalue of the
    ''' loaded option; with no As clause the return type is Object.
    ''' </summary>
    Public Shared Function GetServerSettings(ByVal key As String, ByVal Tempcon As IDbConnection)
        Try
            Dim op As New OptionParameter("Parameterkey='" & Replace(key, "'", "''") & "'", Tempcon, Nothing)
            Return DirectCast(op, GenericOptionparameter).Parametervalue
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Qty, FQty, Remarks, ReferenceNumber and ReferenceDate are forwarded unchanged to
    ''' UpdateBatchAndIT once per source batch. The connection and transaction must already be open
    ''' and belong to the caller.
    ''' </summary>
    Public Shared Sub UpdateInternalTransfer(ByVal ProductCode As Long, _
                                ByVal FromLocation As Integer, _
                                ByVal ToLocation As Integer, _
                                ByVal TempNo As Long, _
                                ByVal series As String, _
                                ByVal TempCon As IDbConnection, _
                                ByVal TempTrans As IDbTransaction, _
                                Optional ByVal BCode As Integer = 0, _
                                Optional ByVal Qty As Double = 0, _
                                Optional ByVal FQty As Double = 0, _
                                Optional ByVal Remarks As String = "", _
                                Optional ByVal OrderQty As Integer = 0, Optional ByVal ReferenceNumber As String = "", Optional ByVal ReferenceDate As Date = Nothing)
        Dim param As New MyParameterCollection
        Dim ds As DataSet = Nothing
        Dim Exdt As String
        Dim FSF As Double
        Dim costprice As Double
        Dim mrp As Double
        Dim saleprice As Double
        Dim i As Integer
        Dim [each] As Long
        Dim bdescription As String
        Dim matchdt As DataSet = Nothing
        Dim ItemCost As Boolean
        Dim ExpiryDate As Boolean
        Dim FSF_Diff As Boolean
        Dim Supplier As Boolean
        Dim Divisioncode As String
        Dim ManufacturerCode As String
        Dim suppcode As String
        Try
            param = New MyParameterCollection
            param.Add(New MyParameter("@ProductCode", ProductCode))
            param.Add(New MyParameter("@LocId", FromLocation))
            ' The batch filter is added only for a positive BCode. With the default 0 the
            ' procedure is asked for every batch of the product at FromLocation.
            If Val(BCode) > 0 Then param.Add(New MyParameter("@Batchcode", BCode))
            ds = New DataSet

            ds = Util.GetDataSet4SP("dsp_LocationwiseProductbatches", param, TempCon, TempTrans)
            ' When no source batch is returned the method does nothing and raises no error.
            If ds.Tables(0).Rows.Count > 0 Then
                For i = 0 To ds.Tables(0).Rows.Count - 1
                    [each] = ds.Tables(0).Rows(i)("ProductCode")
                    ' Null columns fall back to an empty string or 0.0, so GetMatchedBatch never
                    ' receives DBNull.
                    If IsDBNull(ds.Tables(0).Rows(i)("BatchDescription")) Then bdescription = "" Else bdescription = ds.Tables(0).Rows(i)("BatchDescription")
                    If IsDBNull(ds.Tables(0).Rows(i)("SalePrice")) Then saleprice = 0.0 Else saleprice = ds.Tables(0).Rows(i)("SalePrice")
                    If IsDBNull(ds.Tables(0).Rows(i)("MRP")) Then mrp = 0.0 Else mrp = ds.Tables(0).Rows(i)("MRP")
                    If IsDBNull(ds.Tables(0).Rows(i)("ItemCost")) Then costprice = 0.0 Else costprice = ds.Tables(0).Rows(i)("ItemCost")
                    ' The expiry date is passed as text in two-digit month/day/year form; a null
                    ' date becomes an empty string.
                    If IsDBNull(ds.Tables(0).Rows(i)("ExpiryDate")) Then Exdt = "" Else Exdt = Format((ds.Tables(0).Rows(i)("ExpiryDate")), "MM/dd/yy")
                    If IsDBNull(ds.Tables(0).Rows(i)("FSF")) Then FSF = 0.0 Else FSF = ds.Tables(0).Rows(i)("FSF")
                    If IsDBNull(ds.Tables(0).Rows(i)("SupplierCode")) Then suppcode = "" Else suppcode = ds.Tables(0).Rows(i)("SupplierCode")
                    ' These four flags are read again for every row, although their arguments
                    ' never change inside the loop.
                    ItemCost = Util.GetOptionParameter(5, "ItemCost Differs", False, False, Nothing, Nothing, Nothing)
                    ExpiryDate = Util.GetOptionParameter(5, "ExpiryDate Differs", False, False, Nothing, Nothing, Nothing)
                    FSF_Diff = Util.GetOptionParameter(5, "FSF Differs", False, False, Nothing, Nothing, Nothing)
                    Supplier = Util.GetOptionParameter(5, "Supplier Differs", False, False, Nothing, Nothing, Nothing)
                    ' When the column is absent the variable is never assigned and stays Nothing
                    ' for every row, and that Nothing is what UpdateBatchAndIT receives.
                    If ds.Tables(0).Columns.Contains("Divisioncode") Then Divisioncode = If(IsDBNull(ds.Tables(0).Rows(i)("Divisioncode")), "", ds.Tables(0).Rows(i)("Divisioncode").ToString())
                    If ds.Tables(0).Columns.Contains("ManufacturerCode") Then ManufacturerCode = If(IsDBNull(ds.Tables(0).Rows(i)("ManufacturerCode")), "", ds.Tables(0).Rows(i)("ManufacturerCode").ToString())
                    ' Disposes the previous row's match result before replacing it. The Finally
                    ' block disposes the last one.
                    If Not matchdt Is Nothing Then matchdt.Dispose()
                    matchdt = New DataSet
                    matchdt = Batch.GetMatchedBatch([each], ToLocation, bdescription, saleprice, mrp, costprice, Exdt, FSF, suppcode, ItemCost, ExpiryDate, FSF_Diff, Supplier, TempCon, TempTrans)
                    ' Only the first matched row's BatchCode is used; any further matches are
                    ' ignored.
                    If matchdt.Tables(0).Rows.Count > 0 Then
                        If Not OrderQty = 0 Then
                            ' True marks an existing target batch: the source BatchCode and the
                            ' matched target BatchCode are passed together.
                            UpdateBatchAndIT(TempCon, TempTrans, True, ToLocation, ds.Tables(0).Rows(i)("BatchCode"), TempNo, _
                                        series, matchdt.Tables(0).Rows(0)("BatchCode"), Qty, FQty, Remarks, Divisioncode, ManufacturerCode, OrderQty, ReferenceNumber, ReferenceDate)
                        Else
                            UpdateBatchAndIT(TempCon, TempTrans, True, ToLocation, ds.Tables(0).Rows(i)("BatchCode"), TempNo, _
                                        series, matchdt.Tables(0).Rows(0)("BatchCode"), Qty, FQty, Remarks, Divisioncode, ManufacturerCode, 0, ReferenceNumber, ReferenceDate)
                        End If
                    Else  'where batch cant be found it must be added
                        If Not OrderQty = 0 Then
                            ' False with -1 in place of a target batch code tells UpdateBatchAndIT
                            ' that no matching batch exists at ToLocation.
                            UpdateBatchAndIT(TempCon, TempTrans, False, ToLocation, _
                                            ds.Tables(0).Rows(i)("BatchCode"), TempNo, _
                                             series, -1, Qty, FQty, Remarks, Divisioncode, ManufacturerCode, OrderQty, ReferenceNumber, ReferenceDate)
                        Else
                            UpdateBatchAndIT(TempCon, TempTrans, False, ToLocation, _
                                             ds.Tables(0).Rows(i)("BatchCode"), TempNo, _
                                              series, -1, Qty, FQty, Remarks, Divisioncode, ManufacturerCode, 0, ReferenceNumber, ReferenceDate)
                        End If
                    End If
                Next
            End If
        Catch ex As Exception
            Throw ex
        Finally
            ' Runs on success and on failure, so both DataSets are released even when
            ' UpdateBatchAndIT throws part-way through the loop.
            If Not ds Is Nothing Then
                ds.Dispose()
            End If
            If Not matchdt Is Nothing Then
                matchdt.Dispose()
            End If
        End Try
    End Sub
End Class
