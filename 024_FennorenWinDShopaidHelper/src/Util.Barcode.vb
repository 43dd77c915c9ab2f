' Resolves a scanned barcode to a product code, returning 0 on no match or any failure. A
' weighing-machine label is tried first, then the barcode table, then the barcode read as a
' product code.
#Region "Imports"
Imports Fennoren.DShopaid.Data4Sql
Imports Fennoren.DShopaid
#End Region

Partial Public Class Util
#Region "GetBarCodeProduct"
    Public Shared Function GetBarCodeProduct(ByVal Barcode As String, ByVal TempCon As System.Data.IDbConnection, Optional ByVal TempTrans As System.Data.IDbTransaction = Nothing) As Integer
        Try
            Dim Productcode As Integer
            Dim objProduct As Global.Fennoren.DShopaid.Data4Sql.Product
            ' The two-character weighing-machine label prefix comes from the general option
            ' BarcodeWeighingMc.
            Dim AdaptIntro As String = Convert.ToString(GetOptionParameter(OptionCategory.General, "BarcodeWeighingMc", True, False, Nothing, Nothing, Nothing)).Trim
            If Barcode.Trim.Length = 13 Then
                If Mid(Barcode.Trim, 1, 2) = AdaptIntro Then
                    ' Characters 3 to 7 hold the product code, so with prefix 21 the label
                    ' 2112345000017 yields 12345.
                    Productcode = Mid(Barcode.Trim, 3, 5)
                    Try
                        objProduct = New Global.Fennoren.DShopaid.Data4Sql.Product("ProductCode =" & Productcode, TempCon, TempTrans, False)
                        ' A matching prefix is final: an unflagged product gives 0 without trying
                        ' the other lookups.
                        If objProduct.BarCodeFromWeighingMachine = True Then
                            Return objProduct.ProductCode
                        Else
                            Return 0
                        End If
                    Catch ex As Exception
                        Return 0
                    End Try
                End If
            End If
            Try
                ' Single quotes are doubled to keep the barcode inside the SQL literal.
                Dim objBarcode As Global.Fennoren.DShopaid.Data4Sql.Barcode = New Global.Fennoren.DShopaid.Data4Sql.Barcode("Barcode= '" & Barcode.Replace("'", "''") & "'", TempCon, TempTrans, False)
                Productcode = objBarcode.Productcode
            Catch barcodeex As BarcodeNotFoundException
                ' False converts to 0, sending control to the fallback below.
                Productcode = False
            End Try
            If Productcode <= 0 Then
                ' Only numeric barcodes are tried as product codes directly.
                If Integer.TryParse(Barcode, 1) Then
                    Try
                        objProduct = New Global.Fennoren.DShopaid.Data4Sql.Product("ProductCode =" & Barcode, TempCon, TempTrans, False)
                        Productcode = objProduct.ProductCode
                    Catch prodex As ProductNotFoundException
                        Return 0
                    End Try
                End If
            End If
            Return Productcode
        Catch ex As Exception
            Return 0
        End Try
    End Function
#End Region

End Class
