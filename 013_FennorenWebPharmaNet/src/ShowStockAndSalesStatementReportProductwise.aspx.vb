' Builds the stock and sales statement for one product of the manufacturer held in session. A
' stored procedure takes the manufacturer code and the ProductCode query value, its rows fill a
' DataSet, and the report's detail band is bound to the first table, one row per MonthOfStatistics
' value. The header shows the product code and name straight from the query string, not from the
' result. Four footer labels sum their columns per group, an empty result hides the main bands,
' and errors go to lblErrorMsg while Finally closes the connection.
Imports System.Data
Imports System.Data.Common
Imports System.Data.OracleClient
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports DevExpress.XtraReports.UI
Imports System.Configuration

Partial Public Class ShowStockAndSalesStatementReportProductwise
    Inherits System.Web.UI.Page

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim cmd As DbCommand
        Dim da As DbDataAdapter
        Dim cn As DbConnection = Nothing
        Dim param As DbParameter
        Dim ds As DataSet
        ' Declared Integer, so assigning the query value converts it; a non-numeric ProductCode
        ' throws and is reported through the Catch block.
        Dim ProductCode As Integer
        ' Used only for display in the header; it is never sent to the procedure.
        Dim ProductName As String
        Dim pc As String

        Try
            lblErrorMsg.Visible = False
            ProductCode = Request.QueryString("ProductCode")
            ProductName = Request.QueryString("ProductName")
            cn = Helper.GetConnection()
            ' Replaces the connection string Helper set with the app setting, the same database
            ' the monthly statement reads.
            cn.ConnectionString = ConfigurationManager.AppSettings("ConnectionString4SS")
            cn.Open()
            cmd = Helper.GetCommand()
            da = Helper.GetDataAdapter()
            pc = Helper.GetParamChar()
            cmd.Connection = cn
            cmd.CommandType = CommandType.StoredProcedure
            ' Unlike the monthly statement, no month is passed, so which months come back is up to
            ' the procedure.
            cmd.CommandText = "ssp_StockAndSalesStatementReportProductwise"

            param = Helper.GetParameter()
            With param
                .ParameterName = pc & "MfrCode"
                .Value = Session("RepMfrCode")
            End With
            cmd.Parameters.Add(param)

            param = Helper.GetParameter()
            With param
                ' The prefix from Helper.GetParamChar keeps the name in the form the provider
                ' expects, as for MfrCode above.
                .ParameterName = pc & "PCode"
                .Value = ProductCode
            End With
            cmd.Parameters.Add(param)

            ds = New DataSet

            da.SelectCommand = cmd
            da.Fill(ds)

            Dim rpt As New RStockAndSalesStatementReportProductwise
            rpt.DetailReport.DataSource = ds

            ' ds.Tables(0) assumes Fill produced at least one table; if it did not, the exception
            ' lands in the Catch.
            If ds.Tables(0).Rows.Count > 0 Then

                rpt.DetailReport1.Visible = False

                ' A missing RepMfrName compares equal to "" as a string, so the code is shown in
                ' its place.
                If Session("RepMfrName") = "" Then
                    rpt.cellMfrCode.Text = Session("RepMfrCode")
                Else
                    rpt.cellMfrCode.Text = Session("RepMfrName")
                End If

                ' Taken from the request rather than the rows, so the header matches whatever the
                ' caller passed.
                rpt.cellPCode.Text = ProductCode
                rpt.cellPName.Text = ProductName
                ' Each detail row is one month of the result, labelled by its MonthOfStatistics
                ' column.
                rpt.cellMonthOfStat.DataBindings.Add("Text", ds, "MonthOfStatistics")
                rpt.cellOStock.DataBindings.Add("Text", ds, "OpeningStock")
                rpt.cellReceipt.DataBindings.Add("Text", ds, "Receipt")
                rpt.cellPrevSale.DataBindings.Add("Text", ds, "PrevSale")
                rpt.cellSales.DataBindings.Add("Text", ds, "Sales")
                rpt.cellSalesFree.DataBindings.Add("Text", ds, "SalesFree")
                rpt.cellAdjustment.DataBindings.Add("Text", ds, "Adjustment")
                rpt.cellCStock.DataBindings.Add("Text", ds, "ClosingStock")
                rpt.cellStockFree.DataBindings.Add("Text", ds, "StockFree")
                rpt.cellStockValue.DataBindings.Add("Text", ds, "StockValue")
                rpt.cellStockValuewithoutTax.DataBindings.Add("Text", ds, "StockValueWithoutTax")
                rpt.cellSaleValue.DataBindings.Add("Text", ds, "SaleValue")
                rpt.cellSaleValueWithoutTax.DataBindings.Add("Text", ds, "SaleValueWithoutTax")
                rpt.cellPendingOrder.DataBindings.Add("Text", ds, "PendingOrder")

                ' All four summaries sum per group with two decimals, so 12 shows as 12.00 and 0
                ' as .00 because "#" drops the leading zero.
                Dim OStockTotal As New XRSummary
                With OStockTotal
                    .Func = SummaryFunc.Sum
                    .Running = SummaryRunning.Group
                    .FormatString = "{0:#.00}"
                End With
                rpt.lblOStock.DataBindings.AddRange(New XRBinding() {New XRBinding("Text", ds, "OpeningStock", "")})
                rpt.lblOStock.Summary = OStockTotal

                Dim SalesTotal As New XRSummary
                With SalesTotal
                    .Func = SummaryFunc.Sum
                    .Running = SummaryRunning.Group
                    .FormatString = "{0:#.00}"
                End With
                rpt.lblSales.DataBindings.AddRange(New XRBinding() {New XRBinding("Text", ds, "Sales", "")})
                rpt.lblSales.Summary = SalesTotal

                Dim ClosingStockTotal As New XRSummary
                With ClosingStockTotal
                    .Func = SummaryFunc.Sum
                    .Running = SummaryRunning.Group
                    .FormatString = "{0:#.00}"
                End With
                rpt.lblClosingStock.DataBindings.AddRange(New XRBinding() {New XRBinding("Text", ds, "ClosingStock", "")})
                rpt.lblClosingStock.Summary = ClosingStockTotal

                Dim SaleValueTotal As New XRSummary
                With SaleValueTotal
                    .Func = SummaryFunc.Sum
                    .Running = SummaryRunning.Group
                    .FormatString = "{0:#.00}"
                End With
                rpt.lblSaleValue.DataBindings.AddRange(New XRBinding() {New XRBinding("Text", ds, "SaleValue", "")})
                rpt.lblSaleValue.Summary = SaleValueTotal

            Else

                ' With no rows these bands are hidden, leaving DetailReport1 as the only band not
                ' switched off.
                rpt.PageHeader.Visible = False
                rpt.Detail.Visible = False
                rpt.DetailReport.Visible = False
                rpt.PageFooter.Visible = False

            End If

            rptViewer.Report = rpt

        Catch ex As Exception
            lblErrorMsg.Visible = True
            lblErrorMsg.InnerText = ex.Message
        Finally
            ' Runs on success and failure alike; cn is still Nothing if Helper.GetConnection
            ' failed, so Close is skipped.
            If Not cn Is Nothing Then
                cn.Close()
            End If
        End Try

    End Sub

End Class
