Imports System.Data.Common
Imports Fennoren.Web.PharmaNet

Partial Class ShowExecutiveSummaryPivot
    Inherits System.Web.UI.Page
    ''' <summary>
    ''' These page-level fields are filled again on every request, because each request gets a new
    ''' page instance; the button handlers read UserName and Con, which Page_Load set earlier in the
    ''' same request.
    ''' </summary>
    Dim ParamChar As String, Con As DbConnection, ECon As DbConnection
    Dim RS As Fennoren.PNet.Data4Sql.ReportSetting, LayoutData As String, UserName As String, Cdn As String, LastUploadedDate As String
    Dim ReportDate As String, Precision, Precision4Qty
    Dim StoreName As String, RegionName As String, ClientName As String, AllZone As String, ZoneCode As String
    Dim PR As PNet.Data4Sql.PNetRegister, PC As PNet.Data4Sql.PNetCity
    Dim AllStores As Boolean, AllRegions As Boolean
    ''' <summary>
    ''' Runs on every request, postbacks included, so the grid is requeried and rebound each time
    ''' before any button handler runs.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            Dim UniversalCode As String, SMonth As String, sMonth2 As String, ZMonth As Object, DivCode As String, divisionName As String
            UniversalCode = Request.QueryString("DCode")
            divisionName = Request.QueryString("DName")
            sMonth2 = ""
            SMonth = Request.QueryString("SMonth")
            ' The query value is split on "/" as month/day/year; a one-digit month such as "7" is
            ' padded to "07" so the rebuilt value sorts and parses as year-month-day.
            If SMonth.Split("/")(0).Length = 1 Then sMonth2 = "0" & Request.QueryString("SMonth").Split("/")(0) Else sMonth2 = Request.QueryString("SMonth").Split("/")(0)
            ' Reorders the parts as year-month-day, e.g. "7/d/yyyy" becomes "yyyy-07-d"; a value
            ' with fewer than three parts throws here and lands in the outer Catch.
            ZMonth = Request.QueryString("SMonth").Split("/")(2) & "-" & sMonth2 & "-" & Request.QueryString("SMonth").Split("/")(1)
            DivCode = Request.QueryString("DivCode")
            UserName = Session("UserName")
            ' ECon uses a connection string from app settings and serves the register lookup,
            ' while Con comes from the session's key and serves the report query and the saved
            ' settings.
            ECon = Helper.GetConnection
            ECon.ConnectionString = System.Configuration.ConfigurationManager.AppSettings("ConnectionString4SS")
            ECon.Open()
            Me.lblErrorMsg.Visible = False
            Con = Helper.GetWSalConnection(Session("ConnectionKey"))
            Con.Open()
            Dim Cmd As DbCommand, da As DbDataAdapter, Ds As DataSet, Param As DbParameter, ParamChar As String
            Cmd = Helper.GetCommand
            Cmd.Connection = Con
            ParamChar = Helper.GetParamChar()
            ' Parameter names take the prefix from Helper.GetParamChar, so the same names suit
            ' whichever provider Helper returns.
            Cmd.CommandType = CommandType.StoredProcedure
            ' == Add the Parameters to the Command
            Param = Helper.GetParameter
            Param.ParameterName = ParamChar & "SMonth"
            Param.Value = ZMonth
            Cmd.Parameters.Add(Param)
            Param = Helper.GetParameter
            Param.ParameterName = ParamChar & "DB"
            ' Passes the name of the database that Con is open on.
            Param.Value = Con.Database
            Cmd.Parameters.Add(Param)
            Param = Helper.GetParameter
            Param.ParameterName = ParamChar & "DCode"
            Param.Value = DivCode
            Cmd.Parameters.Add(Param)
            '== Make a DataAdapter
            da = Helper.GetDataAdapter
            Cmd.CommandText = "PnSp_ExecutiveReportSummary"
            da.SelectCommand = Cmd
            Ds = New DataSet
            da.Fill(Ds)
            ' Only these two customer codes get an extra date line in the title; every other code
            ' gets neither query.
            If UniversalCode = "W0016" Then
                Cmd = Helper.GetCommand()
                Cmd.Connection = Con
                Cmd.CommandText = "SELECT CONVERT(VARCHAR,MAX(SyncDate),106) AS SyncDate FROM DosStockNsaleImportDetail WHERE ImportedTable='ProductTrans'"
                Cmd.Dispose()
                ' Convert.ToString turns a DBNull result, such as MAX over no rows, into an empty
                ' string, so the title line still appears with no date.
                ReportDate = Convert.ToString(Cmd.ExecuteScalar)
            ElseIf UniversalCode = "W0077" Then
                Cmd = Helper.GetCommand()
                Cmd.Connection = Con
                Cmd.CommandText = "SELECT CONVERT(VARCHAR,MAX(LastBillDate),103) FROM ProductTrans"
                Cmd.Dispose()
                LastUploadedDate = Convert.ToString(Cmd.ExecuteScalar)
            End If
            ' Only the first result table is checked and shown.
            If Ds.Tables(0).Rows.Count > 0 Then
                ' Single quotes in the code are doubled so the value cannot end the SQL literal
                ' early.
                PR = New PNet.Data4Sql.PNetRegister("UniversalCustomerCode='" & Replace(UniversalCode, "'", "''") & "'", ECon)
                PC = New PNet.Data4Sql.PNetCity("CityCode=" & PR.City, ECon)

                Dim Title As String
                Title = "Stock And Sales Summary For The Month Of " & Helper.DateFormatYMD2DMY(ZMonth)
                If UniversalCode = "W0016" Then
                    Title = Title & "<br/>&nbsp;&nbsp;Report Updated On: " & ReportDate
                ElseIf UniversalCode = "W0077" Then
                    Title = Title & "<br/>&nbsp;&nbsp;Data Uploaded Upto : " & LastUploadedDate
                End If
                ' The title is HTML, with breaks and indents as markup, so register values and the
                ' query-string division name pass through HtmlEncode first.
                Title = Title & "<br/>&nbsp;&nbsp;" & Server.HtmlEncode(PR.SubscriberName.ToUpper)
                Title = Title & "<br/>&nbsp;&nbsp;Division : " & Server.HtmlEncode(divisionName)
                ' Empty address lines are skipped, so the title has no blank rows.
                If Not PR.Address1 = "" Then Title = Title & "<br/>&nbsp;&nbsp;" & Server.HtmlEncode(PR.Address1.ToUpper)
                If Not PR.Address2 = "" Then Title = Title & "<br/>&nbsp;&nbsp;" & Server.HtmlEncode(PR.Address2.ToUpper)
                If Not PR.Address3 = "" Then Title = Title & "<br/>&nbsp;&nbsp;" & Server.HtmlEncode(PR.Address3.ToUpper)
                Me.lblTitle.Text = Title

                Me.pivotGrid.DataSource = Ds
                Me.pivotGrid.DataBind()

                ' The default is captured only on the first non-callback request, so later
                ' requests keep the first copy that btnClear_Click restores.
                If Not IsPostBack And Not IsCallback Then
                    ViewState("InitialLayout") = Me.pivotGrid.SaveLayout()
                End If

                ' load the previously saved report settings only if
                ' this page is not re-posted back to this server from the client,
                ' otherwise, the current settings may be lost
                If Not IsPostBack Then
                    'Loads the saved report layout
                    Try
                        ' Saved layouts are keyed by report name plus user name; when no row
                        ' matches, the not-found exception is swallowed and the grid keeps its
                        ' default layout.
                        Cdn = "ReportName='StockandSales.SummaryPivotGrid' AND UserName = '" & Replace(UserName, "'", "''") & "'"
                        RS = New PNet.Data4Sql.ReportSetting(Cdn, Con)
                        LayoutData = RS.Settings
                        Me.pivotGrid.LoadLayout(LayoutData)
                    Catch ex As PNet.ReportSettingNotFoundException
                    End Try

                End If
            Else
                ' With no rows, the grid and Rdnpl are hidden and only the message label shows.
                Me.pivotGrid.Visible = False
                Me.Rdnpl.Visible = False
                Me.lblErrorMsg.Visible = True
                Me.lblErrorMsg.InnerText = "No Records To Display"
            End If
        Catch ex As Exception
            ' Any failure during the load shows the exception text in place of the grid.
            Me.Rdnpl.Visible = False
            Me.lblErrorMsg.Visible = True
            Me.pivotGrid.Visible = False
            Me.lblErrorMsg.InnerText = ex.Message
        Finally
            ' Closes both connections whether or not the load failed; the Nothing checks cover a
            ' failure raised before a connection was assigned.
            If Not ECon Is Nothing Then ECon.Close()
            If Not Con Is Nothing Then Con.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Renders the grid as it is now into memory in the format picked in listExportFormat, then
    ''' sends those bytes as the whole response.
    ''' </summary>
    Private Sub Export(ByVal saveAs As Boolean)
        Using ms As New System.IO.MemoryStream()
            Me.ASPxPivotGridExporter1.OptionsPrint.PrintHeadersOnEveryPage = False
            Me.ASPxPivotGridExporter1.OptionsPrint.PrintFilterHeaders = DevExpress.Utils.DefaultBoolean.True
            Me.ASPxPivotGridExporter1.OptionsPrint.PrintColumnHeaders = DevExpress.Utils.DefaultBoolean.True
            Me.ASPxPivotGridExporter1.OptionsPrint.PrintRowHeaders = DevExpress.Utils.DefaultBoolean.True
            Me.ASPxPivotGridExporter1.OptionsPrint.PrintDataHeaders = DevExpress.Utils.DefaultBoolean.True


            Dim contentType As String = ""
            Dim fileName As String = ""
            ' Indexes 0 to 5 map to PDF, XLS, MHT, RTF, text and HTML; any other index, such as -1
            ' with nothing selected, matches no case, so the response has an empty body, content
            ' type and file name.
            Select Case Me.listExportFormat.SelectedIndex
                Case 0
                    contentType = "application/pdf"
                    fileName = "StockandSalesSummaryPivotGrid.pdf"
                    Me.ASPxPivotGridExporter1.ExportToPdf(ms)
                    Exit Select
                Case 1
                    contentType = "application/ms-excel"
                    fileName = "StockandSalesSummaryPivotGrid.xls"
                    Me.ASPxPivotGridExporter1.ExportToXls(ms)
                    Exit Select
                Case 2
                    contentType = "multipart/related"
                    fileName = "StockandSalesSummaryPivotGrid.mht"
                    Me.ASPxPivotGridExporter1.ExportToMht(ms, "utf-8", "ASPxPivotGrid Printing Sample", True)
                    Exit Select
                Case 3
                    contentType = "text/enriched"
                    fileName = "StockandSalesSummaryPivotGrid.rtf"
                    Me.ASPxPivotGridExporter1.ExportToRtf(ms)
                    Exit Select
                Case 4
                    contentType = "text/plain"
                    fileName = "StockandSalesSummaryPivotGrid.txt"
                    Me.ASPxPivotGridExporter1.ExportToText(ms)
                    Exit Select
                Case 5
                    contentType = "text/html"
                    fileName = "StockandSalesSummaryPivotGrid.htm"
                    Me.ASPxPivotGridExporter1.ExportToHtml(ms, "utf-8", "Stock and Sales Summary Pivot Table", True)
                    Exit Select
            End Select
            ' ToArray copies the whole buffer whatever the stream's position is after the export.
            Dim bytes() As Byte = ms.ToArray()
            Dim disposition As String
            ' "attachment" asks the browser to download the file, while "inline" asks it to show
            ' the file in place.
            If saveAs Then
                disposition = "attachment"
            Else
                disposition = "inline"
            End If
            ' Clear drops any page markup already buffered, and End stops the page so that no HTML
            ' follows the file bytes; the Using block still disposes the stream when End stops the
            ' request.
            Me.Response.Clear()
            Me.Response.Buffer = False
            Me.Response.AppendHeader("Content-Type", contentType)
            Me.Response.AppendHeader("Content-Transfer-Encoding", "binary")
            Me.Response.AppendHeader("Content-Disposition", disposition & "; filename=" & fileName)
            Me.Response.BinaryWrite(bytes)
            Me.Response.End()
        End Using

    End Sub
    ''' <summary>
    ''' Open shows the export in the browser.
    ''' </summary>
    Protected Sub buttonOpen_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOpen.Click
        Export(False)
    End Sub
    ''' <summary>
    ''' Save As offers the export as a download.
    ''' </summary>
    Protected Sub buttonSaveAs_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSave.Click
        Export(True)
    End Sub
    ''' <summary>
    ''' Stores the grid's current layout for this user: it reuses the matching settings row when one
    ''' exists, otherwise builds a new row with the report name and user, then calls Update on
    ''' either path.
    ''' </summary>
    Protected Sub btnSaveSettings_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSaveSettings.Click
        Try
            LayoutData = Me.pivotGrid.SaveLayout()
            Try
                Cdn = "ReportName='StockandSales.SummaryPivotGrid' AND UserName = '" & Replace(UserName, "'", "''") & "'"
                RS = New PNet.Data4Sql.ReportSetting(Cdn, Con)
            Catch ex As PNet.ReportSettingNotFoundException
                RS = New PNet.Data4Sql.ReportSetting(Con)
                RS.ReportName = "StockandSales.SummaryPivotGrid"
                RS.UserName = UserName
            End Try
            RS.Settings = LayoutData
            RS.Update()
        Catch ex As Exception
            Me.lblErrorMsg.Visible = True
            Me.lblErrorMsg.InnerText = ex.Message
            Me.pivotGrid.Visible = False
        End Try
    End Sub

    ''' <summary>
    ''' Deletes this user's saved layout if there is one, then puts back the default layout that
    ''' Page_Load stored in ViewState on the first request.
    ''' </summary>
    Protected Sub btnClear_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnClear.Click
        Try
            Try
                Cdn = "ReportName='StockandSales.SummaryPivotGrid' AND UserName = '" & Replace(UserName, "'", "''") & "'"
                RS = New PNet.Data4Sql.ReportSetting(Cdn, Con)

                RS.Delete()
            Catch ex As PNet.ReportSettingNotFoundException
            End Try
            ' InitialLayout is stored only when the first load found rows, so after an empty first
            ' load this reads Nothing.
            Dim layoutData1 As String = CStr(Me.ViewState("InitialLayout"))
            Me.pivotGrid.LoadLayout(layoutData1)
            ' Rebinding applies the restored layout to the data.
            Me.pivotGrid.DataBind()
        Catch ex As Exception
            Me.lblErrorMsg.Visible = True
            Me.lblErrorMsg.InnerText = ex.Message
            Me.pivotGrid.Visible = False
        End Try
    End Sub

End Class
