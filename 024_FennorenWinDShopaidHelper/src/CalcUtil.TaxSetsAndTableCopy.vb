Partial Public Class CalcUtil
    ''' <summary>The tax codes that Util1.GetTaxInDataset loaded (dsp_GetDSTax).</summary>
    Private Shared ReadOnly Property DSTax() As DataSet
        Get
            Return Fennoren.Util1.DSTax
        End Get
    End Property

    ''' <summary>The inactive tax codes that Util1.GetTaxInDataset loaded (dsp_GetDSInvalidTax).</summary>
    Private Shared ReadOnly Property DSInvalidTax() As DataSet
        Get
            Return Fennoren.Util1.DSInvalidTax
        End Get
    End Property

    ''' <summary>
    ''' Copies the rows of SrcTbl that meet Criteria into DestTbl (Util1.InsertTable), as the
    ''' purchase-order cancellation moves processed orders back to pending.
    ''' </summary>
    Private Shared Sub InsertTable(ByVal TempCon As IDbConnection, ByVal TempTrans As IDbTransaction, ByVal SrcTbl As String, ByVal DestTbl As String, Optional ByVal Criteria As String = Nothing, Optional ByVal ExtraSrcCol As String = Nothing, Optional ByVal ExtraSrcColWithValue As String = Nothing, Optional ByVal OrderByCol As String = Nothing, Optional ByVal OtherJoins As String = Nothing)
        Fennoren.Util1.InsertTable(TempCon, TempTrans, SrcTbl, DestTbl, Criteria, ExtraSrcCol, ExtraSrcColWithValue, OrderByCol, OtherJoins)
    End Sub
End Class
