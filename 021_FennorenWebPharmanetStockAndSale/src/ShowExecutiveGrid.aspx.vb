Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Data
Imports System.Data.Common
Imports DevExpress.Web.ASPxGridView.Export
Imports DevExpress.Web.ASPxGridView
Imports Fennoren.PNet
Imports Fennoren.Web
Imports Fennoren.Web.PharmaNet
Imports DevExpress.Utils
Imports DevExpress.Data
Imports DevExpress.XtraPivotGrid

Partial Class ShowExecutiveGrid
    Inherits System.Web.UI.Page
    ''' <summary>
    ''' Fields hold per-request state: Page_Load fills them from the query string, session and
    ''' option lookups, and BindGridView, the grid events and the export and layout handlers then
    ''' read them.
    ''' </summary>
    Dim Adp As DbDataAdapter
    Dim AdpSum As DbDataAdapter
    ''' <summary>
    ''' ECon uses the ConnectionString4SS app setting and serves the register and city lookups; Con
    ''' is the per-session connection used for the stored procedures, option values and saved
    ''' layouts.
    ''' </summary>
    Dim Con, ECon As DbConnection
    Dim Cmd As DbCommand
    Dim CmdSum As DbCommand
    Dim Param As DbParameter
    Dim DS, DsSumm As DataSet
    Dim Dr As DataRow
    Dim RS As Data4Sql.ReportSetting
    ''' <summary>
    ''' ReportDate is set only when both PReportDate and PGridViewTitle are "1", and
    ''' LastUploadedDate only when just PGridViewTitle is "1"; otherwise they stay Nothing.
    ''' </summary>
    Dim DCode, ReportDate, DivCode, DName, LastUploadedDate, LayoutData, UserName, Cdn, PageTitle, PageTitleExport As String
    Dim Month As Object
    Dim Precision, Precision4Qty As String
    Dim PR As Data4Sql.PNetRegister
    Dim PC As Data4Sql.PNetCity
    ''' <summary>
    ''' These flags hold option values that compare against "1" or "0", so the "0" defaults apply
    ''' until the lookups replace them.
    ''' </summary>
    Dim ShowTitle As String = "0"
    Dim ShowReportDate As String = "0"
    Dim ShowOrderQty As String = "0"
    Dim ShowDuplicateCopy As String = "0"
    ''' <summary>
    ''' Progress marker that is set before each stage and appended to the error text shown in divNo,
    ''' so the stage that failed can be read from the message.
    ''' </summary>
    Dim ErrorCkeck As String = "0"
    Dim GridTitleAlignment As String

    ''' <summary>
    ''' Reads the request parameters, opens both connections, loads the display options and builds
    ''' the grid; the Finally block closes both connections whether or not BindGridView succeeds.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        Try
            divNo.Visible = False
            DCode = Request.QueryString("DCode")
            DName = Request.QueryString("DName")
            Dim mn As String = ""
            ' The Month parameter is split on "/" as month/day/year, and a one-digit month is
            ' padded, so M/D/YYYY becomes YYYY-0M-D; the day is not padded. A missing Month
            ' parameter throws here and shows the message with marker "0".
            If Request.QueryString("Month").Split("/"c)(0).Length = 1 Then
                mn = "0" + Request.QueryString("Month").Split("/"c)(0)
            Else
                mn = Request.QueryString("Month").Split("/"c)(0)
            End If
            ErrorCkeck = "1"
            ' The rebuilt year-month-day text is what the stored procedures receive and what CDate
            ' parses later for the title.
            Month = Request.QueryString("Month").Split("/"c)(2) + "-" + mn + "-" + Request.QueryString("Month").Split("/"c)(1)
            DivCode = Request.QueryString("DivCode")
            UserName = CStr(Session("UserName"))
            ECon = Helper.GetConnection
            ECon.ConnectionString = System.Configuration.ConfigurationManager.AppSettings("ConnectionString4SS")
            ECon.Open()
            Con = Helper.GetWSalConnection(CStr(Session("ConnectionKey")))
            Con.Open()
            GridTitleAlignment = Helper.GetOptionParamValue("PGridTitleAlignment", Con, Nothing)
            ErrorCkeck = "2"
            ShowTitle = Helper.GetOptionParamValue("PGridViewTitle", Con, Nothing)
            ShowReportDate = Helper.GetOptionParamValue("PReportDate", Con, Nothing)
            Cmd = Helper.GetCommand
            Cmd.Connection = Con
            ' Only one of the two date queries runs; which one depends on the title and
            ' report-date options, and the matching field is the one the title block in
            ' BindGridView reads.
            If ShowReportDate = "1" AndAlso ShowTitle = "1" Then

                Cmd.CommandText = "SELECT CONVERT(VARCHAR,MAX(SyncDate),106) AS SyncDate FROM DosStockNsaleImportDetail WHERE ImportedTable='ProductTrans'"
                Cmd.Dispose()
                ReportDate = Convert.ToString(Cmd.ExecuteScalar())
            ElseIf ShowTitle = "1" Then
                Cmd.CommandText = "SELECT CONVERT(VARCHAR,MAX(LastBillDate),103) FROM ProductTrans"
                Cmd.Dispose()
                LastUploadedDate = Convert.ToString(Cmd.ExecuteScalar())
            End If
            ErrorCkeck = "3"
            Precision = Helper.GetOptionParamValue("PnetPrecision", Con, Nothing)
            Precision4Qty = Helper.GetOptionParamValue("PnetPrecision4Quantity", Con, Nothing)
            ErrorCkeck = "4"
            ' BindGridView runs while both connections are still open; its exceptions are rethrown
            ' and land in the Catch below, which hides the panel and grid.
            BindGridView()
            ErrorCkeck = "12"
        Catch ex As Exception
            ASPxRoundPanel2.Visible = False
            divNo.Visible = True
            divNo.InnerText = ex.Message & ErrorCkeck
            grvStockandSales.Visible = False
        Finally
            If Not ECon Is Nothing Then ECon.Close()
            If Not Con Is Nothing Then Con.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Loads up to three result sets into DS, builds the HTML grid title from the distributor
    ''' register, applies the saved client layout and sets which grids and panels are visible.
    ''' </summary>
    Private Sub BindGridView()
        Try
            Cmd = Helper.GetCommand
            Adp = Helper.GetDataAdapter
            Cmd.Connection = Con
            ErrorCkeck = "5"
            Cmd.CommandText = "PnSp_ExecutiveReportStatement"
            Cmd.CommandType = CommandType.StoredProcedure
            Cmd.Parameters.Add(Factory.CreateParameter(Con, "Month", Month))
            Cmd.Parameters.Add(Factory.CreateParameter(Con, "DivCode", DivCode))
            Cmd.Parameters.Add(Factory.CreateParameter(Con, "DB", Con.Database))

            Adp.SelectCommand = Cmd
            DS = New DataSet
            ' Fill adds its result under the default table name, so the first table is renamed
            ' before the next Fill; otherwise the summary rows would be appended to the same table
            ' instead of creating Tables(1).
            Adp.Fill(DS)

            DS.Tables(0).TableName = "Distributor"


            Cmd = Helper.GetCommand
            Adp = Helper.GetDataAdapter
            Cmd.Connection = Con
            ErrorCkeck = "6"
            Cmd.CommandText = "PnSp_ExecutiveReportStatementSummary"
            Cmd.CommandType = CommandType.StoredProcedure
            Cmd.Parameters.Add(Factory.CreateParameter(Con, "Month", Month))
            Cmd.Parameters.Add(Factory.CreateParameter(Con, "DivCode", DivCode))

            Adp.SelectCommand = Cmd

            Adp.Fill(DS)
            ' Same reason as above: renaming frees the default name so the supplier query, when it
            ' runs, lands in Tables(2).
            DS.Tables(1).TableName = "Summary"


            ' The supplier-pending table exists only for these two distributor codes, so every
            ' later access to Tables(2) is guarded by the same code test.
            If DCode = "W0077" Or DCode = "W00777" Then
                Cmd = Helper.GetCommand
                Adp = Helper.GetDataAdapter
                Cmd.Connection = Con
                Cmd.CommandText = "Pnsp_SupplierPendingIssue"
                Cmd.CommandType = CommandType.StoredProcedure
                Cmd.Parameters.Add(Factory.CreateParameter(Con, "DivCode", DivCode))
                Adp.SelectCommand = Cmd
                Adp.Fill(DS)
                DS.Tables(2).TableName = "SupplierPending"
            End If
            ErrorCkeck = "7"

            ' The summary rows are appended to the distributor table so one grid shows both; the
            ' merge is skipped if either table is empty.
            If DS.Tables(0).Rows.Count > 0 And DS.Tables(1).Rows.Count > 0 Then
                DS.Tables(0).Merge(DS.Tables(1))
            End If
            ' Single quotes in the code are doubled because the value is placed inside a quoted
            ' filter string; the register's City value then selects the city record.
            PR = New Data4Sql.PNetRegister("UniversalCustomerCode='" & Replace(DCode, "'", "''") & "'", ECon)
            PC = New Data4Sql.PNetCity("CityCode=" & CStr(PR.City), ECon)
            ShowDuplicateCopy = Helper.GetOptionParamValue("PDuplicateCopy", Con, Nothing)
            ' The duplicate-copy heading is added only when the option is "1" and the request's
            ' Mode is "Executive".
            If ShowDuplicateCopy = "1" AndAlso Request.QueryString("Mode") = "Executive" Then
                PageTitle = "<br/>DUPLICATE COPY"
                PageTitle = PageTitle + "<br/>DistributorDetail : " & Server.HtmlEncode(PR.SubscriberName.ToUpper())
            Else
                PageTitle = "<br/>DistributorDetail : " & Server.HtmlEncode(PR.SubscriberName.ToUpper())
            End If
            ErrorCkeck = "8"
            ' Each non-empty address line is upper-cased and HTML-encoded before joining, because
            ' the title is rendered as HTML.
            If Not PR.Address1 = "" Then PageTitle = PageTitle + "<br/>" & Server.HtmlEncode(PR.Address1.ToUpper())
            ErrorCkeck = "8.1"
            If Not PR.Address2 = "" Then PageTitle = PageTitle + " , " & Server.HtmlEncode(PR.Address2.ToUpper())
            ErrorCkeck = "8.2"
            If Not PR.Address3 = "" Then PageTitle = PageTitle + " , " & Server.HtmlEncode(PR.Address3.ToUpper())
            ErrorCkeck = "8.3"
            PageTitle = PageTitle + "<br/>Stock And Sales Statement Report"
            PageTitle = PageTitle + " For the Month : " & Helper.DateString(CDate(Month)).Substring(3, 8)
            ErrorCkeck = "8.5"
            PageTitle = PageTitle + "<br/>Division : " & Server.HtmlEncode(DName)
            ErrorCkeck = "9"
            ' Code W0016 gets a different label but still uses ReportDate, which is empty unless
            ' the report-date option was also "1".
            If ShowTitle = "1" Then
                If DCode = "W0016" Then
                    PageTitle = PageTitle + "<br/>&nbsp;&nbsp;Report Updated On : " & ReportDate
                ElseIf ShowReportDate = "1" Then
                    PageTitle = PageTitle + "<br/>&nbsp;&nbsp;Data Uploaded Upto : " & ReportDate
                Else
                    PageTitle = PageTitle + "<br/>&nbsp;&nbsp;Data Uploaded Upto : " & LastUploadedDate
                End If
            End If
            grvStockandSales.SettingsText.Title = PageTitle
            ErrorCkeck = "10"
            ' "0" aligns left, "1" centres, and any other value, including an empty one, aligns
            ' right.
            If GridTitleAlignment = "0" Then
                grvStockandSales.Styles.TitlePanel.HorizontalAlign = HorizontalAlign.Left
            ElseIf GridTitleAlignment = "1" Then
                grvStockandSales.Styles.TitlePanel.HorizontalAlign = HorizontalAlign.Center
            Else
                grvStockandSales.Styles.TitlePanel.HorizontalAlign = HorizontalAlign.Right
            End If
            If DS.Tables(0).Rows.Count > 0 Then
                ' Binding happens only when the merged distributor table has rows; the empty case
                ' is handled in the Else branch.
                DataBind()
                grvStockandSales.Visible = True
                ASPxRoundPanel2.Visible = True
                grvStockandSales.DataSource = DS.Tables(0)
                grvStockandSales.DataBind()
                ErrorCkeck = "11"
                ' The unmodified layout is stored in ViewState once, before any saved user layout
                ' is applied, so btnClear can restore it later.
                If Not IsPostBack And Not IsCallback Then
                    Me.ViewState("InitialLayout") = grvStockandSales.SaveClientLayout()
                End If

                ' The user's saved layout is applied only on the first load; a missing record
                ' raises ReportSettingNotFoundException, which is ignored so the default layout
                ' stays.
                If Not IsPostBack Then
                    Try
                        Cdn = "ReportName='StockandSales.StatementReport' AND UserName = '" & Replace(UserName, "'", "''") & "'"
                        RS = New Data4Sql.ReportSetting(Cdn, Con)
                        LayoutData = RS.Settings
                        grvStockandSales.LoadClientLayout(LayoutData)
                    Catch ex As ReportSettingNotFoundException
                    End Try
                End If
            Else
                ' For the supplier codes an empty distributor table does not show the "No Records
                ' Found" text yet, because the supplier table may still have rows.
                If DCode = "W0077" Or DCode = "W00777" Then
                    If DS.Tables(2).Rows.Count = 0 Then
                        grvSupplierPending.Visible = False
                    End If
                    grvStockandSales.Visible = False
                Else
                    ASPxRoundPanel2.Visible = False
                    divNo.Visible = True
                    divNo.InnerText = "No Records Found"
                    grvStockandSales.Visible = False
                End If

            End If
            ' The supplier grid is bound only when it has rows; the message is shown only when
            ' both the distributor and supplier tables are empty.
            If DCode = "W0077" Or DCode = "W00777" Then
                If DS.Tables(2).Rows.Count > 0 Then
                    ASPxRoundPanel2.Visible = True
                    grvSupplierPending.DataSource = DS.Tables(2)
                    grvSupplierPending.DataBind()
                    If DS.Tables(0).Rows.Count = 0 Then
                        grvStockandSales.Visible = False
                    End If
                Else
                    grvSupplierPending.Visible = False
                End If
                If DS.Tables(0).Rows.Count = 0 And DS.Tables(2).Rows.Count = 0 Then
                    ASPxRoundPanel2.Visible = False
                    divNo.Visible = True
                    divNo.InnerText = "No Records Found"
                    grvStockandSales.Visible = False
                    grvSupplierPending.Visible = False
                End If
            End If
            ' This final step sets the supplier grid's visibility regardless of the earlier
            ' branches: it is visible only for the two supplier codes when Tables(2) has rows.
            If DCode = "W0077" Or DCode = "W00777" Then
                If DS.Tables(2).Rows.Count > 0 Then
                    grvSupplierPending.Visible = True
                Else
                    grvSupplierPending.Visible = False
                End If
            Else
                grvSupplierPending.Visible = False
            End If

        Catch ex As Exception
            Throw ex
        End Try

    End Sub


    ''' <summary>
    ''' Turns off wrapping in every cell of each rendered row so long values stay on one line.
    ''' </summary>
    Protected Sub grvStockandSales_HtmlRowCreated(ByVal sender As Object, ByVal e As DevExpress.Web.ASPxGridView.ASPxGridViewTableRowEventArgs) Handles grvStockandSales.HtmlRowCreated
        Try
            Dim oCell As TableCell
            For Each oCell In e.Row.Cells
                oCell.Wrap = False
            Next
        Catch ex As Exception
            Response.Write(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Raised during grvStockandSales.DataBind inside BindGridView, while Con is still open; only
    ''' the value "0" hides the OrderQuantity column, and any other value leaves it visible.
    ''' </summary>
    Protected Sub grvStockandSales_DataBound(ByVal sender As Object, ByVal e As EventArgs) Handles grvStockandSales.DataBound
        ShowOrderQty = Helper.GetOptionParamValue("POrderQty", Con, Nothing)
        If ShowOrderQty = "0" Then
            grvStockandSales.Columns("OrderQuantity").Visible = False
        End If

    End Sub

    ''' <summary>
    ''' Writes the grid to the response in the format picked in listExportFormat. It uses PageTitle,
    ''' which BindGridView set during Page_Load earlier in the same postback, because click handlers
    ''' run after Load.
    ''' </summary>
    Private Sub Export(ByVal saveAs As Boolean)
        Try
            Using ms As IO.MemoryStream = New IO.MemoryStream()
                Dim fileName As String = ""
                Dim contentType As String = ""

                fileName = "StatementReport"
                ' The HTML title is turned into plain text for the export: line breaks become
                ' CRLF, non-breaking spaces become spaces, and HtmlDecode reverses the encoding
                ' applied to the names.
                PageTitleExport = PageTitle.Replace("<br/>", vbCrLf)
                grvStockandSales.SettingsText.Title = Server.HtmlDecode(PageTitleExport.Replace("&nbsp;", " "))

                grvStockandSales.TotalSummary.ToString().Replace("<br>", " ")
                ' Index 0 is PDF in landscape with margins of 2, 1 is XLS and 2 is RTF; any other
                ' index writes nothing.
                Select Case listExportFormat.SelectedIndex
                    Case 0
                        contentType = "application/pdf"
                        ASPxGridViewExporter1.Landscape = True
                        ASPxGridViewExporter1.LeftMargin = 2
                        ASPxGridViewExporter1.RightMargin = 2

                        ASPxGridViewExporter1.WritePdfToResponse(fileName, saveAs)
                    Case 1
                        contentType = "application/ms-excel"
                        ASPxGridViewExporter1.WriteXlsToResponse(fileName, saveAs)
                    Case 2
                        contentType = "text/enriched"
                        ASPxGridViewExporter1.WriteRtfToResponse(fileName, saveAs)
                End Select
            End Using
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Passes False so the export is sent to be opened rather than saved as an attachment; errors
    ''' are written into the response.
    ''' </summary>
    Protected Sub buttonOpen_Click(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Export(False)
        Catch ex As Exception
            Response.Write(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Passes True so the browser receives the export as a file to save.
    ''' </summary>
    Protected Sub buttonSaveAs_Click(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Export(True)
        Catch ex As Exception
            Response.Write(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Stores the current client layout under this report name and user, updating the existing
    ''' record or creating one when the lookup throws ReportSettingNotFoundException.
    ''' </summary>
    Protected Sub btnSaveSettings_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSaveSettings.Click
        Try
            LayoutData = grvStockandSales.SaveClientLayout()
            Try
                Cdn = "ReportName='StockandSales.StatementReport' AND UserName = '" & Replace(UserName, "'", "''") & "'"
                RS = New Data4Sql.ReportSetting(Cdn, Con)
            Catch nf As ReportSettingNotFoundException
                ' A new record needs its report name and user set so the same filter in Page_Load
                ' and btnClear can find it later.
                RS = New Data4Sql.ReportSetting(Con)
                RS.ReportName = "StockandSales.StatementReport"
                RS.UserName = UserName
            End Try
            RS.Settings = LayoutData
            RS.Update()
        Catch ex As Exception
            divNo.InnerText = ex.Message
            grvStockandSales.Visible = False
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the user's saved layout and restores the layout captured in ViewState on first load;
    ''' if no record exists, the exception skips the restore and the grid keeps its current layout.
    ''' </summary>
    Protected Sub btnClear_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnClear.Click
        Try
            Dim LayoutData As String
            Try
                Cdn = "ReportName='StockandSales.StatementReport' AND UserName = '" & Replace(UserName, "'", "''") & "'"
                RS = New Data4Sql.ReportSetting(Cdn, Con)
                RS.Delete()
                LayoutData = CStr(Me.ViewState("InitialLayout"))
                grvStockandSales.LoadClientLayout(LayoutData)
                grvStockandSales.DataBind()
            Catch nf As ReportSettingNotFoundException
            End Try
        Catch ex As Exception
            divNo.InnerText = ex.Message
            grvStockandSales.Visible = False
        End Try
    End Sub
    ''' <summary>
    ''' Aligns group-footer cells in exports using the same option as the on-screen title: "0"
    ''' aligns near, "1" centres, and any other value aligns far.
    ''' </summary>
    Private Sub ASPxGridViewExporter1_RenderBrick(sender As Object, e As DevExpress.Web.ASPxGridView.Export.ASPxGridViewExportRenderingEventArgs) Handles ASPxGridViewExporter1.RenderBrick
        If e.RowType = GridViewRowType.GroupFooter Then
            If GridTitleAlignment = "0" Then
                e.BrickStyle.SetAlignment(HorzAlignment.Near, VertAlignment.Center)
            ElseIf GridTitleAlignment = "1" Then
                e.BrickStyle.SetAlignment(HorzAlignment.Center, VertAlignment.Center)
            Else
                e.BrickStyle.SetAlignment(HorzAlignment.Far, VertAlignment.Center)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same no-wrap rule as the main grid, applied to the supplier-pending grid's cells.
    ''' </summary>
    Private Sub grvSupplierPending_HtmlRowCreated(sender As Object, e As DevExpress.Web.ASPxGridView.ASPxGridViewTableRowEventArgs) Handles grvSupplierPending.HtmlRowCreated
        Try
            Dim oCell As TableCell
            For Each oCell In e.Row.Cells
                oCell.Wrap = False
            Next
        Catch ex As Exception
            Response.Write(ex.Message)
        End Try
    End Sub
End Class
