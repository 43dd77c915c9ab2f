' Builds the monthly stock and sales statement for the manufacturer held in session. A stored
' procedure runs with the manufacturer code and the Month query value, its rows fill a DataSet,
' and the first table is bound to a report object handed to the page's viewer. When rows come
' back, the detail cells and four summed footer labels are bound to result columns; when none do,
' the main bands are hidden instead. Any failure is shown in lblErrorMsg, and the connection is
' closed in Finally whatever happens.
Imports System.Data
Imports System.Data.Common
Imports System.Data.OracleClient
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports DevExpress.XtraReports.UI
Imports System.Configuration

Partial Public Class ShowStockAndSalesStatementReport
    Inherits System.Web.UI.Page

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim cmd As DbCommand
        Dim da As DbDataAdapter
        ' Starts as Nothing so the Finally block can tell whether a connection was ever obtained
        ' before calling Close.
        Dim cn As DbConnection = Nothing
        Dim param As DbParameter
        Dim ds As DataSet
        Dim Month As String
        Dim pc As String
        Try
            ' Reset on every load so an error from an earlier request does not stay visible.
            lblErrorMsg.Visible = False
            Month = Request.QueryString("Month")
            cn = Helper.GetConnection()
            ' The connection string is replaced with the app setting after Helper creates the
            ' connection, so this page reads from that configured database.
            cn.ConnectionString = ConfigurationManager.AppSettings("ConnectionString4SS")
            cn.Open()
            cmd = Helper.GetCommand()
            da = Helper.GetDataAdapter()
            pc = Helper.GetParamChar()
            cmd.Connection = cn
            cmd.CommandType = CommandType.StoredProcedure
            cmd.CommandText = "ssp_StockAndSalesStatementReport"

            param = Helper.GetParameter()
            With param
                ' Names are prefixed with whatever character Helper.GetParamChar returns, so they
                ' match the procedure's parameter names for the provider in use.
                .ParameterName = pc & "MfrCode"
                .Value = Session("RepMfrCode")
            End With
            cmd.Parameters.Add(param)

            param = Helper.GetParameter()
            With param
                .ParameterName = pc & "Month"
                .Value = Month
            End With
            cmd.Parameters.Add(param)

            ds = New DataSet

            da.SelectCommand = cmd
            ' The procedure's first result set lands in ds.Tables(0), which the row check below
            ' relies on.
            da.Fill(ds)

            Dim rpt As New RStockAndSalesStatementReport
            rpt.DetailReport.DataSource = ds

            ' With at least one row the data bands are bound and DetailReport1 is hidden;
            ' DetailReport1 stays visible only in the empty case.
            If ds.Tables(0).Rows.Count > 0 Then

                rpt.DetailReport1.Visible = False

                ' The session value is compared as a string, so a missing name (Nothing) also
                ' equals "" and the manufacturer code is shown instead.
                If Session("RepMfrName") = "" Then
                    rpt.cellMfrCode.Text = Session("RepMfrCode")
                Else
                    rpt.cellMfrCode.Text = Session("RepMfrName")
                End If

                ' CDate throws on a missing or unparsable Month, which ends in the Catch below;
                ' only the last 8 characters of Helper.DateString's result are kept, so a
                ' 12-character string keeps characters 5 to 12.
                rpt.cellMonthAndYear.Text = Right(Helper.DateString(CDate(Month)), 8)
                rpt.cellPCode.DataBindings.Add("Text", ds, "ProductCode")
                rpt.cellPName.DataBindings.Add("Text", ds, "ProductName")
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

                ' Each of the four summaries sums its bound column per group; "{0:#.00}" gives two
                ' decimals with no leading zero below 1, so 1234.5 shows as 1234.50 and 0.5 as
                ' .50.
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

                ' No rows: header, detail, DetailReport and footer are hidden, so the viewer still
                ' gets a report but without empty tables.
                rpt.PageHeader.Visible = False
                rpt.Detail.Visible = False
                rpt.DetailReport.Visible = False
                rpt.PageFooter.Visible = False

            End If

            ' The viewer gets the report in both branches; if an exception is thrown before this
            ' line, no report is assigned.
            rptViewer.Report = rpt

        Catch ex As Exception
            lblErrorMsg.Visible = True
            ' Only the exception message is shown, not the stack trace.
            lblErrorMsg.InnerText = ex.Message
        Finally
            If Not cn Is Nothing Then
                cn.Close()
            End If
        End Try

    End Sub

End Class
