Imports Fennoren.Web.PharmaNet.Helper
Imports Fennoren.Web.PharmaNet
Imports DevExpress.XtraReports.UI

Partial Public Class ShowExecutiveReport
    Inherits System.Web.UI.Page


    ''' <summary>
    ''' ECon reaches the database named by the ConnectionString4SS app setting and is used only to
    ''' load the register record, while Con is opened from the session's ConnectionKey and serves
    ''' every other query and stored procedure on this page.
    ''' </summary>
    Private Con As IDbConnection, ECon As IDbConnection
    Private Cmd As IDbCommand, Cmd1 As IDbCommand
    Private Adp As IDbDataAdapter
    Private DS As DataSet
    Private Param As IDbDataParameter
    Private ExecutiveReport As RExecutiveReportNew
    Private SupplierPendings As RESupplierPendings
    Private Month As Object
    Private ParamChar, DCode, ReportDate, DivCode, DName, LastUploadedDate As String
    Private PR As Fennoren.PNet.Data4Sql.PNetRegister
    Private PC As Fennoren.PNet.Data4Sql.PNetCity
    Dim DistName, Address, DivName As String
    ''' <summary>
    ''' These option flags hold the strings returned by GetOptionParamValue and are compared against
    ''' "1" or "0", so their starting value of "0" only matters until they are read.
    ''' </summary>
    Dim ShowOrderQty As String = "0", ShowDuplicateCopy As String = "0", ShowReportDate As String = "0"


    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            lblErr.Visible = False
            DCode = Request.QueryString("DCode")
            DName = Request.QueryString("DName")
            Dim Month1 As String = ""
            ' The Month query value is read as month/day/year: a first part of 3 is padded to 03,
            ' so the parts 3, 15 and the year become year-03-15 for the stored procedures and
            ' CDate.
            If Request.QueryString("Month").Split("/")(0).Length = 1 Then
                Month1 = "0" & Request.QueryString("Month").Split("/")(0)
            Else
                Month1 = Request.QueryString("Month").Split("/")(0)
            End If
            Month = Request.QueryString("Month").Split("/")(2) & "-" & Month1 & "-" & Request.QueryString("Month").Split("/")(1)

            DivCode = Request.QueryString("DivCode")
            ECon = GetConnection()
            ECon.ConnectionString = System.Configuration.ConfigurationManager.AppSettings.Get("ConnectionString4SS")
            ECon.Open()
            ' The register record is looked up by UniversalCustomerCode, with each apostrophe in
            ' DCode doubled so it stays inside the SQL string literal.
            PR = New Fennoren.PNet.Data4Sql.PNetRegister("UniversalCustomerCode='" & Replace(DCode, "'", "''") & "'", ECon)
            Con = GetWSalConnection(Session("ConnectionKey"))
            Cmd = GetCommand()
            Cmd.Connection = Con
            Con.Open()
            ' Style 106 gives the latest sync date as day, short month name and year; it is shown
            ' only for distributor code W0016.
            Cmd.CommandText = "SELECT CONVERT(VARCHAR,MAX(SyncDate),106) AS SyncDate FROM DosStockNsaleImportDetail WHERE ImportedTable='ProductTrans'"
            Cmd.Dispose()
            ReportDate = Convert.ToString(Cmd.ExecuteScalar())

            Cmd = GetCommand()
            Cmd.Connection = Con
            ' Style 103 gives day/month/year and is the date shown in the header for every other
            ' distributor code.
            Cmd.CommandText = "SELECT CONVERT(VARCHAR,MAX(LastBillDate),103) FROM ProductTrans"
            Cmd.Dispose()
            LastUploadedDate = Convert.ToString(Cmd.ExecuteScalar())

            DistName = PR.SubscriberName.ToUpper
            ' The address parts that are not empty are joined with " , " and the third part gets a
            ' closing period, so "A", "B" and an empty third part give "A , B".
            If PR.Address1 <> "" Then Address = PR.Address1.ToUpper
            If PR.Address2 <> "" Then Address = Address & " , " & PR.Address2.ToUpper
            If PR.Address3 <> "" Then Address = Address & " , " & PR.Address3.ToUpper & "."
            DivName = "Division : " & DName

            ExecutiveReport = New RExecutiveReportNew
            SupplierPendings = New RESupplierPendings

            ShowDuplicateCopy = GetOptionParamValue("PDuplicateCopy", Con, Nothing)
            ' The duplicate-copy banner needs both the PDuplicateCopy option set to "1" and
            ' Mode=Executive in the query string.
            If ShowDuplicateCopy = "1" AndAlso (Request.QueryString("Mode") = "Executive") Then
                ExecutiveReport.lblDuplicateCopy.Text = "DUPLICATE COPY"
            End If

            ExecutiveReport.lblDistName.Text = DistName
            ExecutiveReport.lblAddress.Text = Address
            ExecutiveReport.lblReportTitle.Text = "Stock And Sales Statement For The Month -"
            ExecutiveReport.lblDivName.Text = DivName
            ShowReportDate = GetOptionParamValue("PReportDate", Con, Nothing)
            If ShowReportDate = "1" Then
                If DCode = "W0016" Then
                    ExecutiveReport.lblReportedDate.Text = " Report Updated On: " & ReportDate
                Else
                    ExecutiveReport.lblReportedDate.Text = " Data Uploaded Upto : " & LastUploadedDate

                End If

            End If
            ' The call order matters: ExecutiveStatement fills DS with tables 0 and 1, and
            ' GetSupplierPendings, called inside ShowSpecificDistributorStatement, relies on them
            ' already being there so that its result lands at index 2.
            ExecutiveStatement()
            ' This replaces the RESupplierPendings instance created above with the report source
            ' already assigned to the executive report's subreport.
            SupplierPendings = ExecutiveReport.XrSubreport1.ReportSource
            ShowSpecificDistributorStatement()
        Catch exp As Exception
            rptViewer.Visible = False
            rptToolbar.Visible = False
            Reporttoolbar1.Visible = False
            lblErr.Visible = True
            lblErr.InnerText = exp.Message
        Finally
            ' Both connections are closed whether or not loading succeeded; nothing on this page
            ' uses them after Page_Load.
            If Not ECon Is Nothing Then ECon.Close()
            If Not Con Is Nothing Then Con.Close()
        End Try
    End Sub


    Private Sub ExecutiveStatement()
        Try
            Cmd = GetCommand()
            Adp = GetDataAdapter()
            Cmd.Connection = Con
            Cmd.CommandText = "PnSp_ExecutiveReportStatement"
            Cmd.CommandType = CommandType.StoredProcedure
            Cmd.Parameters.Add(Factory.CreateParameter(Con, "Month", Month))
            Cmd.Parameters.Add(Factory.CreateParameter(Con, "DivCode", DivCode))
            Cmd.Parameters.Add(Factory.CreateParameter(Con, "DB", Con.Database))
            Adp.SelectCommand = Cmd
            DS = New DataSet
            ' Fill puts its result in a new table with the default name, so renaming it before the
            ' next Fill keeps the summary result from going into the same table.
            Adp.Fill(DS)
            DS.Tables(0).TableName = "Distributor"

            Cmd = GetCommand()
            Adp = GetDataAdapter()
            Cmd.Connection = Con
            Cmd.CommandText = "PnSp_ExecutiveReportStatementSummary"
            Cmd.CommandType = CommandType.StoredProcedure
            Cmd.Parameters.Add(Factory.CreateParameter(Con, "Month", Month))
            Cmd.Parameters.Add(Factory.CreateParameter(Con, "DivCode", DivCode))
            Adp.SelectCommand = Cmd
            Adp.Fill(DS)
            DS.Tables(1).TableName = "Summary"

            ' This runs only when both the detail and summary results have rows.
            If DS.Tables(0).Rows.Count > 0 And DS.Tables(1).Rows.Count > 0 Then
                DS.Tables(0).Merge(DS.Tables(1).Clone())
            End If

        Catch exp As Exception
            Throw exp
        End Try
    End Sub
    ''' <summary>
    ''' The report is bound to the data in DS, and the visibility of each band and label is chosen
    ''' from whether any distributor rows and pending-supplier rows came back.
    ''' </summary>
    Private Sub ShowSpecificDistributorStatement()
        Try
            ' Month is in year-month-day form, so CDate parses it, and the heading shows it as a
            ' short month name and a four-digit year.
            ExecutiveReport.lblBetweenDate.Text = Format(CDate(Month), "MMM yyyy")

            ExecutiveReport.DT = GetSupplierPendings()
            If DS.Tables("Distributor").Rows.Count > 0 Then
                ExecutiveReport.Detail1.Visible = False
                ExecutiveReport.DataSource = DS.Tables(0)
                ExecutiveReport.DataMember = "Distributor"

                ' Every binding path uses the "Distributor" prefix, which matches the table name
                ' given in ExecutiveStatement.
                ExecutiveReport.cellPName.DataBindings.Add("Text", DS.Tables(0), "Distributor.ProductName")
                ExecutiveReport.cellPack.DataBindings.Add("Text", DS.Tables(0), "Distributor.PackageInformation")
                ExecutiveReport.cellOptStk.DataBindings.Add("Text", DS.Tables(0), "Distributor.OpeningStock")
                ExecutiveReport.cellPurQty.DataBindings.Add("Text", DS.Tables(0), "Distributor.PurchaseQuantity")
                ExecutiveReport.cellPMSaleQty.DataBindings.Add("Text", DS.Tables(0), "Distributor.PrevMonthSaleQty")
                ExecutiveReport.cellsalQty.DataBindings.Add("Text", DS.Tables(0), "Distributor.SaleQuantity")
                ExecutiveReport.cellAdj.DataBindings.Add("Text", DS.Tables(0), "Distributor.Adjustment")
                ExecutiveReport.cellClsStk.DataBindings.Add("Text", DS.Tables(0), "Distributor.StockInHand")
                ExecutiveReport.cellSalVal.DataBindings.Add("Text", DS.Tables(0), "Distributor.SaleValue")
                ExecutiveReport.cellStkVal.DataBindings.Add("Text", DS.Tables(0), "Distributor.StockValueAtCostPrice")
                ExecutiveReport.CellOQty.DataBindings.Add("Text", DS.Tables(0), "Distributor.OrderQuantity")
                ' The order-quantity column, its header and XrTableCell2 are hidden only when
                ' POrderQty is exactly "0"; any other value leaves them shown.
                ShowOrderQty = GetOptionParamValue("POrderQty", Con, Nothing)
                If ShowOrderQty = "0" Then
                    ExecutiveReport.CellOQty.Visible = False
                    ExecutiveReport.hdOrderQty.Visible = False
                    ExecutiveReport.XrTableCell2.Visible = False

                End If

                ' The sum resets for each group. With the #.00 format, 1234.5 prints as 1234.50
                ' and 0.5 prints as .50, because # does not force a leading zero.
                Dim objXrSummary As New XRSummary
                objXrSummary.Func = SummaryFunc.Sum
                objXrSummary.Running = SummaryRunning.Group
                objXrSummary.FormatString = "{0:#.00}"
                ExecutiveReport.SaleVal.DataBindings.AddRange(New XRBinding() {New XRBinding("Text", DS, "Distributor.SaleValue")})
                ExecutiveReport.SaleVal.Summary = objXrSummary


                Dim objXrSummary1 As New XRSummary
                objXrSummary1.Func = SummaryFunc.Sum
                objXrSummary1.Running = SummaryRunning.Group
                objXrSummary1.FormatString = "{0:#.00}"
                ExecutiveReport.CloStkVal.DataBindings.AddRange(New XRBinding() {New XRBinding("Text", DS, "Distributor.StockValueAtCostPrice")})
                ExecutiveReport.CloStkVal.Summary = objXrSummary1

                ' For the codes W0077 and W00777, the opening-stock-value total and its label and
                ' colon are hidden, although the value is still set below.
                If DCode = "W0077" Or DCode = "W00777" Then
                    ExecutiveReport.lblOpenStockValue.Visible = False
                    ExecutiveReport.lblColonOSV.Visible = False
                    ExecutiveReport.cellTOpnStkValue.Visible = False

                End If

                ' The summary row is read by column position (0 opening stock value, 1 purchase
                ' value, 2 previous-month sale value), so the summary procedure's column order
                ' must not change. Each value is rounded to two places, so 12.3456 shows as 12.35.
                ExecutiveReport.cellTPurValue.Text = Math.Round(DS.Tables(1).Rows(0).Item(1), 2)
                ExecutiveReport.cellTOpnStkValue.Text = Math.Round(DS.Tables(1).Rows(0).Item(0), 2)
                ' Only W0016 shows the previous-month sale value total and its labels; every other
                ' code hides them.
                If DCode = "W0016" Then
                    ExecutiveReport.cellTPMSalQtyValue.Text = Math.Round(DS.Tables(1).Rows(0).Item(2), 2)
                    ExecutiveReport.lblPrevMonthSaleQtyValue.Visible = True
                    ExecutiveReport.lblPMSQV.Visible = True
                Else
                    ExecutiveReport.lblPrevMonthSaleQtyValue.Visible = False
                    ExecutiveReport.lblPMSQV.Visible = False
                End If

                If ExecutiveReport.DT.Rows.Count > 0 Then
                    ExecutiveReport.Detail1.Visible = False
                End If

            Else
                ' With no distributor rows, the headers, the detail bands, the group footer and
                ' the total labels are all hidden.
                ExecutiveReport.Detail.Visible = False
                ExecutiveReport.PageHeader.Visible = False
                ExecutiveReport.ReportHeader.Visible = False
                ExecutiveReport.Detail1.Visible = False
                ExecutiveReport.GroupFooter1.Visible = False
                ExecutiveReport.lblOpenStockValue.Visible = False
                ExecutiveReport.lblPrevMonthSaleQtyValue.Visible = False
                ExecutiveReport.lblColonOSV.Visible = False
                ExecutiveReport.lblColonPV.Visible = False
                ExecutiveReport.lblPMSQV.Visible = False

            End If
            ' Detail1 is shown only when both the distributor table and the pending-supplier table
            ' are empty; in every other case the earlier branches leave it hidden.
            If DS.Tables(0).Rows.Count = 0 And ExecutiveReport.DT.Rows.Count = 0 Then
                ExecutiveReport.Detail1.Visible = True
            End If

            rptViewer.Report = ExecutiveReport
        Catch exp As Exception
            Throw exp
        End Try
    End Sub


    ''' <summary>
    ''' This runs the pending-supplier procedure with the division code only and appends its result
    ''' to the shared DS. It returns the third table, which the caller assigns to the report's DT.
    ''' </summary>
    Private Function GetSupplierPendings() As DataTable


        Cmd = GetCommand()
        Adp = GetDataAdapter()
        Cmd.Connection = Con
        Cmd.CommandText = "Pnsp_SupplierPendingIssue"
        Cmd.CommandType = CommandType.StoredProcedure


        Cmd.Parameters.Add(Factory.CreateParameter(Con, "DivCode", DivCode))

        Adp.SelectCommand = Cmd

        Adp.Fill(DS)
        DS.Tables(2).TableName = "SupplierPending"

        Return DS.Tables(2)
    End Function


End Class
