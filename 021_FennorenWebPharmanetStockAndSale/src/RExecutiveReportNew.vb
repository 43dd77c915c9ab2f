' Fills the supplier-pending subreport from the shared table DT just before it prints. Each cell
' is bound to a SupplierPending column, and the Balance column is totalled per group; if DT has no
' rows, the subreport's label and tables are hidden instead. DT must be assigned before printing.
' Two summary cells on the main report blank themselves when their summed result is zero.
Partial Public Class RExecutiveReportNew
    Inherits DevExpress.XtraReports.UI.XtraReport

    Private Summary As DevExpress.XtraReports.UI.XRSummary
    Public DT As DataTable
    Private SupplierPendings As RESupplierPendings

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub XrSubreport1_BeforePrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs)

    End Sub

    Private Sub XrSubreport1_BeforePrint1(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles XrSubreport1.BeforePrint
        ' The subreport's source is taken as RESupplierPendings so its cells can be reached by
        ' name.
        SupplierPendings = XrSubreport1.ReportSource
        SupplierPendings.DataSource = DT
        If DT.Rows.Count > 0 Then
            SupplierPendings.DataMember = "SupplierPending"
            ' Bindings use paths under the SupplierPending data member set above.
            SupplierPendings.CellClaimDate.DataBindings.Add("Text", DT, "SupplierPending.ClaimDate")
            SupplierPendings.CellClaimNo.DataBindings.Add("Text", DT, "SupplierPending.ClaimNo")
            SupplierPendings.CellClaimAmt.DataBindings.Add("Text", DT, "SupplierPending.ClaimAmt")
            SupplierPendings.CellAdjAmt.DataBindings.Add("Text", DT, "SupplierPending.AdjAmt")
            SupplierPendings.CellBalance.DataBindings.Add("Text", DT, "SupplierPending.Balance")
            SupplierPendings.CellDays.DataBindings.Add("Text", DT, "SupplierPending.Days")
            SupplierPendings.CellReference.DataBindings.Add("Text", DT, "SupplierPending.Reference")
            Summary = New DevExpress.XtraReports.UI.XRSummary
            Summary.Func = DevExpress.XtraReports.UI.SummaryFunc.Sum
            ' Group running makes the total restart for each group rather than accumulating over
            ' the whole report.
            Summary.Running = DevExpress.XtraReports.UI.SummaryRunning.Group
            ' For example, 1234.5 shows as "1234.50" and 0.5 as ".50".
            Summary.FormatString = "{0:#.00}"
            SupplierPendings.CellBalanceTotal.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", DT, "SupplierPending.Balance")})
            SupplierPendings.CellBalanceTotal.Summary = Summary
        Else
            SupplierPendings.XrLabel1.Visible = False
            SupplierPendings.XrTable4.Visible = False
            SupplierPendings.XrTable5.Visible = False
            SupplierPendings.XrTable1.Visible = False
        End If
    End Sub

    Private Sub SaleVal_BeforePrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles SaleVal.BeforePrint
        Dim SaleValfor As String
        SaleValfor = SaleVal.Summary.GetResult
        ' With "{0:#,#}", a zero result formats as an empty string, so the cell prints blank.
        If SaleValfor = "0" Then
            SaleVal.Summary.FormatString = "{0:#,#}"
        End If

    End Sub

    Private Sub cellStkVal_BeforePrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles cellStkVal.BeforePrint
        Dim StkValfor As String
        StkValfor = cellStkVal.Summary.GetResult
        ' The same zero check as SaleVal, applied to the stock value total.
        If StkValfor = "0" Then
            cellStkVal.Summary.FormatString = "{0:#,#}"
        End If
    End Sub

End Class
