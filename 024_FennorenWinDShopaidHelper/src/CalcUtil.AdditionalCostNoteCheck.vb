' Reports, using the caller's connection and transaction, whether any SCreditDebitNote row with
' AffectItemCost=1 references the GRN given by its date and transaction number.
Imports Fennoren.Win.DShopaid
Imports WSFotyLine = Fennoren.Win.DShopaid.Helper.Enumerators.FotterTypes
Imports WsLine = Fennoren.Win.DShopaid.Helper.Enumerators.LineType
Imports WsLanguage = Fennoren.Win.DShopaid.Helper.Enumerators.Language
Imports WsPrint = Fennoren.Win.DShopaid.Helper.Enumerators.PrintSettingEnumerator
Imports DX = DevExpress.XtraEditors
Imports Fennoren.Win.Shopaid
Imports Fennoren.Win.Shopaid4Sql
Imports ShopaidCntrl = Fennoren.Win.Shopaid.ShopaidControls


Partial Public Class CalcUtil

    ''' <summary>
    ''' Returns true or false on the basis of the presence of the transaction in the SCreditDebitNote table and AffectItemCost field=1
    ''' </summary>
    Public Shared Function IsGrnHavingAdditionalCostCrDbNote(ByVal GRNDate As Date, ByVal TransNo As String, ByVal Con As System.Data.IDbConnection, ByVal Trans As System.Data.IDbTransaction) As Boolean
        Dim ds As DataSet
        Try
            ' The date is matched in two-digit-year month/day form, and single quotes in TransNo
            ' are doubled so a value like AB'1 is sent as AB''1 inside the literal.
            ds = Util.GetDataSet4Query("Select * From SCreditDebitNote Where ReferenceDate='" & Format(GRNDate, "MM/dd/yy") & "' and ReferenceInvoice='" & Replace(TransNo, "'", "''") & "' And AffectItemCost=1", Con, Trans)
            ' The result is True only when a table comes back holding at least one row; no tables
            ' or an empty table both give False.
            If ds.Tables.Count > 0 AndAlso ds.Tables(0).Rows.Count > 0 Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function
End Class
