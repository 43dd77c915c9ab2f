Imports System
Imports System.Data
Imports System.Data.OleDb
Imports System.IO
Imports System.Configuration
Imports DevExpress.XtraPivotGrid
Imports DevExpress.Utils
Imports DevExpress.XtraPivotGrid.Data
Imports DevExpress.Web.ASPxRoundPanel
Imports DevExpress.Web.ASPxGridView
Imports DevExpress.XtraPivotGrid.Web
Imports Fennoren.PNet.Data4Sql
Imports Fennoren.PNet
Imports Fennoren.Web.PharmaNet
Imports Fennoren
Imports System.Web.UI
Imports System.Web.UI.WebControls

Partial Class ShowExecutiveSummary
    Inherits System.Web.UI.Page
    ''' <summary>
    ''' ECon opens from the ConnectionString4SS app setting and serves the subscriber and city
    ''' lookups; Con opens from the session's ConnectionKey and both runs the summary procedure and
    ''' reads and writes saved layouts.
    ''' </summary>
    Dim Con, ECon As Common.DbConnection
    Dim Cmd As Common.DbCommand
    Dim Adp As Common.DbDataAdapter
    Dim DS As DataSet
    Dim Param As IDbDataParameter
    Dim PR As PNetRegister
    Dim PC As PNetCity
    Dim RS As ReportSetting
    Dim LayoutData, UserName, Cdn As String
    ''' <summary>
    ''' Reads the query string, runs PnSp_ExecutiveReportSummary, and then either fills the header
    ''' and pivot grid or hides them. On the first request it also applies the user's saved layout
    ''' and records the starting layout for btnClear_Click.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            Dim DCode, DName, strSMonth(), DivCode As String
            Dim SMonth As Object
            DCode = Request.QueryString.Item("DCode")
            DName = Request.QueryString.Item("DName")

            ' SMonth arrives as three slash-separated parts and is rebuilt with the third part
            ' first, so "a/b/c" becomes "c-a-b". A missing value or one with fewer than three
            ' parts throws, and the outer Catch hides the grid.
            strSMonth = {Request.QueryString.Item("SMonth").Split("/")(2), "-", Request.QueryString.Item("SMonth").Split("/")(0), "-", Request.QueryString.Item("SMonth").Split("/")(1)}
            SMonth = String.Concat(strSMonth)
            DivCode = Request.QueryString.Item("DivCode")
            UserName = Session.Item("UserName")
            ECon = Helper.GetConnection
            ECon.ConnectionString = System.Configuration.ConfigurationManager.AppSettings("ConnectionString4SS")
            ECon.Open()
            ' Which sales database is used depends on the session's ConnectionKey, so the same
            ' page reports on whichever database the user's session selected.
            Con = Helper.GetWSalConnection(Session.Item("ConnectionKey"))
            Con.Open()
            Cmd = Helper.GetCommand
            Cmd.Connection = Con
            ' Every parameter name starts with the provider-specific prefix from Helper, so the
            ' names match what the stored procedure expects under the provider in use.
            Dim pChar As String = Helper.GetParamChar
            Cmd.CommandType = CommandType.StoredProcedure
            Param = Helper.GetParameter
            Param.ParameterName = pChar & "SMonth"
            Param.Value = SMonth
            Cmd.Parameters.Add(Param)
            Param = Helper.GetParameter
            Param.ParameterName = pChar & "DB"
            ' The DB parameter passes the name of the database Con actually opened.
            Param.Value = Con.Database
            Cmd.Parameters.Add(Param)
            Param = Helper.GetParameter
            Param.ParameterName = pChar & "DCode"
            ' The procedure's DCode parameter receives the DivCode query value. The DCode query
            ' value is used only for the subscriber lookup further down.
            Param.Value = DivCode
            Cmd.Parameters.Add(Param)
            Adp = Helper.GetDataAdapter()
            Cmd.CommandText = "PnSp_ExecutiveReportSummary"
            Adp.SelectCommand = Cmd
            DS = New DataSet
            Adp.Fill(DS)
            ' DS.Tables(0) assumes the procedure returns at least one result set; if it returns
            ' none, this throws and ends in the outer Catch.
            If DS.Tables(0).Rows.Count > 0 Then
                ' Single quotes in DCode are doubled so the value stays inside the quoted literal
                ' of the filter. CityCode on the next line is appended unquoted.
                PR = New PNetRegister("UniversalCustomerCode='" & Replace(DCode, "'", "''") & "'", ECon)
                PC = New PNetCity("CityCode=" & PR.City, ECon)
                ' Every user or database value is HTML-encoded because lblTitle renders the string
                ' as markup, including the br and nbsp tags added here.
                Dim HeaderTitle As String = "Stock And Sales Statement For The Month Of " & Server.HtmlEncode(SMonth.ToString())
                HeaderTitle = HeaderTitle & "<br/>&nbsp;&nbsp;Report On : " & Format(DateTime.Now, "dd/MM/yyyy")
                HeaderTitle = HeaderTitle & "<br/>&nbsp;&nbsp;" & Server.HtmlEncode(PR.SubscriberName.ToUpper)
                HeaderTitle = HeaderTitle & "<br/>&nbsp;&nbsp;Division : " & Server.HtmlEncode(DName)
                ' Empty address lines are skipped, so the header holds only the lines that have
                ' text.
                If PR.Address1 <> "" Then HeaderTitle = HeaderTitle & "<br/>&nbsp;&nbsp;" & Server.HtmlEncode(PR.Address1.ToUpper)
                If PR.Address2 <> "" Then HeaderTitle = HeaderTitle & "<br/>&nbsp;&nbsp;" & Server.HtmlEncode(PR.Address2.ToUpper)
                If PR.Address3 <> "" Then HeaderTitle = HeaderTitle & "<br/>&nbsp;&nbsp;" & Server.HtmlEncode(PR.Address3.ToUpper)
                lblTitle.Text = HeaderTitle
                ' The grid is rebound on every request, postbacks included, so the export and
                ' layout buttons always work against filled data.
                PivotGrid.DataSource = DS
                PivotGrid.DataBind()
                ' The saved layout is applied only on the first request. On later postbacks the
                ' grid keeps whatever layout the user has set up since.
                If Not IsPostBack Then
                    Try
                        Cdn = "ReportName='StockandSales.ExecutiveSummary' AND UserName = '" & Replace(UserName, "'", "''") & "'"
                        RS = New ReportSetting(Cdn, Con)
                        LayoutData = RS.Settings
                        ' A user with no saved layout raises ReportSettingNotFoundException, which
                        ' is ignored so the default layout stays.
                        PivotGrid.LoadLayout(LayoutData)
                    Catch PEx As PNet.ReportSettingNotFoundException

                    End Try
                End If

                ' The stored InitialLayout is taken after any saved layout was loaded, so it
                ' includes that layout when one exists.
                If (Not IsPostBack) And (Not IsCallback) Then
                    Me.ViewState("InitialLayout") = PivotGrid.SaveLayout()
                End If
            Else
                ' With zero rows, the grid and round panel are hidden and divNo shows the
                ' empty-result text instead.
                PivotGrid.Visible = False
                ASPxRoundPanel1.Visible = False
                divNo.Disabled = False
                divNo.InnerText = "No Records To Display"
            End If
        Catch ex As Exception
            ' Any failure hides the grid and panel and places the formatted message in a hidden
            ' field for the client.
            PivotGrid.Visible = False
            ASPxRoundPanel1.Visible = False
            hdnMessage.Value = Helper.FormatErrorMessage(ex, ErrorMsgFormat.Text)
        Finally
            ' Both connections are closed here whether loading succeeded or failed.
            If Not ECon Is Nothing Then ECon.Close()
            If Not Con Is Nothing Then Con.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Renders the pivot grid through ASPxPivotGridExporter1 in the format chosen in
    ''' listExportFormat and writes the bytes straight to the response. saveAs decides whether the
    ''' browser downloads the file or opens it.
    ''' </summary>
    Private Sub Export(ByVal saveAs As Boolean)
        Using exportStream As New MemoryStream()
            ASPxPivotGridExporter1.OptionsPrint.PrintHeadersOnEveryPage = False
            ASPxPivotGridExporter1.OptionsPrint.PrintFilterHeaders = DevExpress.Utils.DefaultBoolean.True
            ASPxPivotGridExporter1.OptionsPrint.PrintColumnHeaders = DevExpress.Utils.DefaultBoolean.True
            ASPxPivotGridExporter1.OptionsPrint.PrintRowHeaders = DevExpress.Utils.DefaultBoolean.True
            ASPxPivotGridExporter1.OptionsPrint.PrintDataHeaders = DevExpress.Utils.DefaultBoolean.True

            Dim contentType As String = ""
            Dim fileExt As String = ""

            ' Index 0 gives PDF, 1 XLS, 2 MHT, 3 RTF, 4 plain text and 5 HTML. Any other index
            ' leaves the content type, file name and stream empty.
            Select Case listExportFormat.SelectedIndex
                Case 0
                    contentType = "application/pdf"
                    fileExt = "ExecutiveSummaryPivotGrid.pdf"
                    ASPxPivotGridExporter1.ExportToPdf(exportStream)
                    Exit Select
                Case 1
                    contentType = "application/ms-excel"
                    fileExt = "ExecutiveSummaryPivotGrid.xls"
                    ASPxPivotGridExporter1.ExportToXls(exportStream)
                    Exit Select
                Case 2
                    contentType = "multipart/related"
                    fileExt = "ExecutiveSummaryPivotGrid.mht"
                    ASPxPivotGridExporter1.ExportToMht(exportStream, "utf-8", "ASPxPivotGrid Printing Sample", True)
                    Exit Select
                Case 3
                    contentType = "application/rtf"
                    fileExt = "ExecutiveSummaryPivotGrid.rtf"
                    ASPxPivotGridExporter1.ExportToRtf(exportStream)
                    Exit Select
                Case 4
                    contentType = "text/plain"
                    fileExt = "ExecutiveSummaryPivotGrid.txt"
                    ASPxPivotGridExporter1.ExportToText(exportStream)
                    Exit Select
                Case 5
                    contentType = "text/html"
                    fileExt = "ExecutiveSummaryPivotGrid.htm"
                    ASPxPivotGridExporter1.ExportToHtml(exportStream, "utf-8", "ExecutiveSummary Pivot Table", True)
                    Exit Select
            End Select

            Dim bytes() As Byte = exportStream.ToArray()

            Dim contentDisposition As String

            ' "attachment" asks the browser to save the file; "inline" lets it open the file in
            ' place.
            If saveAs Then
                contentDisposition = "attachment"
            Else
                contentDisposition = "inline"
            End If

            ' Clear drops the page markup already buffered, and End stops the request so no page
            ' HTML is appended after the file bytes.
            Response.Clear()
            Response.Buffer = False
            Response.AppendHeader("Content-Type", contentType)
            Response.AppendHeader("Content-Transfer-Encoding", "binary")
            Response.AppendHeader("Content-Disposition", contentDisposition & "; filename=" & fileExt)
            Response.BinaryWrite(bytes)
            Response.[End]()
        End Using
    End Sub

    ''' <summary>
    ''' Sends the export as a download; any error text is written into the response.
    ''' </summary>
    Protected Sub buttonSave_Click(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Export(True)
        Catch err As Exception
            Response.Write(err.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Same export as buttonSave_Click but sent inline, so the browser opens it rather than saving
    ''' it.
    ''' </summary>
    Protected Sub buttonOpen_Click(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Export(False)
        Catch err As Exception
            Response.Write(err.Message)
        End Try
    End Sub


    ''' <summary>
    ''' Stores the grid's current layout for this user under the report name. It updates the user's
    ''' existing row or creates a new one when none is found.
    ''' </summary>
    Protected Sub btnSaveSettings_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSaveSettings.Click
        Try
            LayoutData = PivotGrid.SaveLayout
            Try
                Cdn = "ReportName='StockandSales.ExecutiveSummary' AND UserName = '" & Replace(UserName, "'", "''") & "'"
                RS = New ReportSetting(Cdn, Con)
            Catch pEx As PNet.ReportSettingNotFoundException
                ' No saved row exists yet, so a new ReportSetting is filled with the same report
                ' name and user name as the lookup key.
                RS = New ReportSetting(Con)
                RS.ReportName = "StockandSales.ExecutiveSummary"
                RS.UserName = UserName
            End Try
            RS.Settings = LayoutData
            ' Update writes whichever record was chosen above, the loaded one or the new one.
            RS.Update()

        Catch ex As Exception
            hdnMessage.Value = Helper.FormatErrorMessage(ex, ErrorMsgFormat.Text)
            PivotGrid.Visible = False
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the user's saved layout and restores the layout recorded in ViewState on the first
    ''' request.
    ''' </summary>
    Protected Sub btnClear_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnClear.Click
        Try

            Try
                Cdn = "ReportName='StockandSales.ExecutiveSummary' AND UserName = '" & Replace(UserName, "'", "''") & "'"
                RS = New ReportSetting(Cdn, Con)
                RS.Delete()

                ' The reload runs only after a successful delete. When no saved setting exists,
                ' the not-found exception skips it and the grid keeps its current layout.
                Dim layOut As String = CType(Me.ViewState("InitialLayout"), String)
                PivotGrid.LoadLayout(layOut)
                PivotGrid.DataBind()
            Catch pEx As PNet.ReportSettingNotFoundException

            End Try
        Catch ex As Exception
            hdnMessage.Value = Helper.FormatErrorMessage(ex, ErrorMsgFormat.Text)
            PivotGrid.Visible = False
        End Try
    End Sub
End Class
