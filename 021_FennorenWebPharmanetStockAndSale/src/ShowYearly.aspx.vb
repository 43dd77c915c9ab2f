Imports System.Data
Imports System.Data.Common
Imports Fennoren.PNet
Imports Fennoren.PNet.Data4Sql
Imports Fennoren.Web.PharmaNet

Partial Public Class ShowYearly
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' ECon reads subscriber and city records through the connection string in the
    ''' "ConnectionString4SS" app setting; Con is picked by the session's ConnectionKey and serves
    ''' both the stored procedure and the saved layouts. The Finally block in Page_Load closes both.
    ''' </summary>
    Private Con, ECon As IDbConnection
    Private Cmd As IDbCommand
    Private Adp As IDbDataAdapter
    Private DS As DataSet
    Private Param As IDbDataParameter

    Private PR As PNetRegister
    Private PC As PNetCity

    Private RS As Data4Sql.ReportSetting

    ''' <summary>
    ''' Serialized pivot grid layout, as returned by SaveLayout and accepted by LoadLayout; it is
    ''' kept in report settings per user.
    ''' </summary>
    Private LayoutData As String
    Private UserName As String
    ''' <summary>
    ''' Filter text for one user's layout row under report name "StockandSales.ExecutiveYear";
    ''' Page_Load, btnSaveSettings_Click and btnClear_Click each rebuild it the same way.
    ''' </summary>
    Private Cdn As String

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            Dim DCode As String = Me.Request.QueryString("DCode")
            Dim DName As String = Me.Request.QueryString("DName")
            ' Splits the Year query value on "/" and reorders the parts, so "A/B/C" becomes
            ' "C-A-B". Fewer than three parts, or no Year value at all, throws here and lands in
            ' the outer Catch, which hides the grid.
            Dim Year As Object = String.Concat(New String() {Me.Request.QueryString("Year").Split("/"c)(2), "-", Me.Request.QueryString("Year").Split("/"c)(0), "-", Me.Request.QueryString("Year").Split("/"c)(1)})
            Dim DivCode As String = Me.Request.QueryString("DivCode")

            ' The user name keys the saved layout; the query doubles its quotes at each use.
            UserName = CStr(Session("UserName"))

            ECon = Helper.GetConnection
            ECon.ConnectionString = System.Configuration.ConfigurationManager.AppSettings("ConnectionString4SS")
            ECon.Open()

            ' Opened before the command is built, because the DB parameter below reads
            ' Con.Database.
            Con = Helper.GetWSalConnection(CStr(Session("ConnectionKey")))
            Con.Open()

            Cmd = Helper.GetCommand
            Cmd.Connection = Con
            ' Prefix for each parameter name below, so the names match the provider Helper
            ' returns.
            Dim ParamChar As String = Helper.GetParamChar
            Cmd.CommandType = CommandType.StoredProcedure

            Param = Helper.GetParameter
            Param.ParameterName = ParamChar + "Year"
            Param.Value = Year
            Cmd.Parameters.Add(Param)

            Param = Helper.GetParameter
            Param.ParameterName = ParamChar + "DB"
            Param.Value = Con.Database
            Cmd.Parameters.Add(Param)

            Param = Helper.GetParameter
            ' The procedure's DCode parameter takes the DivCode query value, while the DCode query
            ' value is only used below to look up the register entry.
            Param.ParameterName = ParamChar + "DCode"
            Param.Value = DivCode
            Cmd.Parameters.Add(Param)

            Adp = Helper.GetDataAdapter

            Cmd.CommandText = "PnSp_YearlyStatement"
            Adp.SelectCommand = Cmd

            DS = New DataSet()

            ' Fill puts the procedure's first result set into Tables(0); the row count check and
            ' the grid binding both use it.
            Adp.Fill(DS)
            If Not IsPostBack Then
                ' On the first request only, the user's saved layout is applied before binding;
                ' when no setting row exists, the exception is swallowed and the grid keeps its
                ' markup layout.
                Try
                    ' Single quotes in the user name are doubled so the filter text stays one SQL
                    ' string literal.
                    Cdn = "ReportName='StockandSales.ExecutiveYear' AND UserName = '" & Replace(UserName, "'", "''") & "'"
                    RS = New Data4Sql.ReportSetting(Cdn, Con)
                    LayoutData = RS.Settings
                    PivotGrid.LoadLayout(LayoutData)
                Catch ex As ReportSettingNotFoundException
                End Try
            End If

            ' An empty result hides the grid and panel and shows "No Records To Display" instead
            ' of a header.
            If DS.Tables(0).Rows.Count > 0 Then

                ' The register row is found by UniversalCustomerCode = DCode, and its City value
                ' then picks the city row; both lookups go through ECon.
                PR = New PNetRegister("UniversalCustomerCode='" & Replace(DCode, "'", "''") & "'", ECon)
                PC = New PNetCity("CityCode=" & PR.City, ECon)

                ' lblTitle renders raw HTML for the line breaks, so each value from the query
                ' string or the register is HtmlEncoded before it is joined in.
                Dim Header As String = "Stock And Sales Statement For The Month Of " & Server.HtmlEncode(CStr(Year))
                Header += "<br/>&nbsp;&nbsp;Report On : " + Format(DateTime.Now, "dd/MM/yyyy")
                Header += "<br/>&nbsp;&nbsp;" + Server.HtmlEncode(PR.SubscriberName.ToUpper)
                Header += "<br/>&nbsp;&nbsp;Division : " + Server.HtmlEncode(DName)
                ' Address lines are added only when non-empty, so blank lines do not leave empty
                ' breaks in the header.
                If PR.Address1 <> "" Then
                    Header += "<br/>&nbsp;&nbsp;" + Server.HtmlEncode(PR.Address1.ToUpper)
                End If
                If PR.Address2 <> "" Then
                    Header += "<br/>&nbsp;&nbsp;" + Server.HtmlEncode(PR.Address2.ToUpper)
                End If
                If PR.Address3 <> "" Then
                    Header += "<br/>&nbsp;&nbsp;" + Server.HtmlEncode(PR.Address3.ToUpper)
                End If
                lblTitle.Text = Header

                PivotGrid.DataSource = DS
                PivotGrid.DataBind()

                ' Snapshots the layout as it stands after binding on the first plain request;
                ' btnClear_Click later restores this snapshot from ViewState.
                If Not IsPostBack And Not IsCallback Then
                    ViewState("InitialLayout") = PivotGrid.SaveLayout
                End If
            Else
                PivotGrid.Visible = False
                ASPxRoundPanel1.Visible = False
                divNo.Visible = True
                divNo.InnerText = "No Records To Display"
            End If
        Catch ex As Exception
            ' Any failure hides the grid and panel and puts an HTML-formatted message in
            ' hdnMessage for the page to show.
            PivotGrid.Visible = False
            ASPxRoundPanel1.Visible = False
            hdnMessage.Value = Helper.FormatErrorMessage(ex, ErrorMsgFormat.Html)
        Finally
            ' Runs on success, empty result and error alike, so neither connection stays open
            ' after the page is built.
            If (ECon IsNot Nothing) Then
                ECon.Close()
            End If
            If (Con IsNot Nothing) Then
                Con.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Save sends the export as a download (attachment); Open, below, sends it inline. Both write
    ''' any error text straight into the response.
    ''' </summary>
    Protected Sub buttonSave_Click(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Export(True)
        Catch ex As Exception
            Response.Write(ex.Message)
        End Try
    End Sub
    Protected Sub buttonOpen_Click(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Export(False)
        Catch ex As Exception
            Response.Write(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Renders the grid's current state into memory in the format chosen in listExportFormat and
    ''' streams it as the whole response. The header options turn off field header areas in the
    ''' output.
    ''' </summary>
    Private Sub Export(ByVal saveAs As [Boolean])
        Try
            Using ms As New System.IO.MemoryStream()
                ASPxPivotGridExporter1.OptionsPrint.PrintHeadersOnEveryPage = False
                ASPxPivotGridExporter1.OptionsPrint.PrintFilterHeaders = DevExpress.Utils.DefaultBoolean.False
                ASPxPivotGridExporter1.OptionsPrint.PrintColumnHeaders = DevExpress.Utils.DefaultBoolean.False
                ASPxPivotGridExporter1.OptionsPrint.PrintRowHeaders = DevExpress.Utils.DefaultBoolean.False
                ASPxPivotGridExporter1.OptionsPrint.PrintDataHeaders = DevExpress.Utils.DefaultBoolean.False

                Dim fileType As String = ""
                Dim fileName As String = ""
                ' Indexes 0 to 5 map to PDF, XLS, MHT, RTF, text and HTML. Any other index leaves
                ' the stream empty and the content type blank.
                Select Case listExportFormat.SelectedIndex
                    Case 0
                        fileType = "application/pdf"
                        fileName = "YearlyStatementPivotGrid.pdf"
                        ASPxPivotGridExporter1.ExportToPdf(ms)
                        Exit Select
                    Case 1
                        fileType = "application/ms-excel"
                        fileName = "YearlyStatementPivotGrid.xls"
                        ASPxPivotGridExporter1.ExportToXls(ms)
                        Exit Select
                    Case 2
                        fileType = "multipart/related"
                        fileName = "YearlyStatementPivotGrid.mht"
                        ASPxPivotGridExporter1.ExportToMht(ms, "utf-8", "YearlyStatementPivotGrid", True)
                        Exit Select
                    Case 3
                        fileType = "text/enriched"
                        fileName = "YearlyStatementPivotGrid.rtf"
                        ASPxPivotGridExporter1.ExportToRtf(ms)
                        Exit Select
                    Case 4
                        fileType = "text/plain"
                        fileName = "YearlyStatementPivotGrid.txt"
                        ASPxPivotGridExporter1.ExportToText(ms)
                        Exit Select
                    Case 5
                        fileType = "text/html"
                        fileName = "YearlyStatementPivotGrid.htm"
                        ASPxPivotGridExporter1.ExportToHtml(ms, "utf-8", "YearlyStatement Pivot Table", True)
                        Exit Select
                End Select

                Dim bytes As Byte() = ms.ToArray()

                Dim attachment As String
                If saveAs Then
                    attachment = "attachment"
                Else
                    attachment = "inline"
                End If

                ' Clear drops any page output already written, so the response body is only the
                ' exported bytes.
                Response.Clear()
                Response.Buffer = False

                Response.AppendHeader("Content-Type", fileType)
                Response.AppendHeader("Content-Transfer-Encoding", "binary")
                Response.AppendHeader("Content-Disposition", attachment & "; filename=" & fileName)
                Response.BinaryWrite(bytes)
                ' End stops the request here, so the page itself is never rendered after the file.
                Response.End()
            End Using
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Save works as an upsert: if the user has no setting row yet, a new one is made with the same
    ''' report name and user name, and Update then stores the current layout either way.
    ''' </summary>
    Protected Sub btnSaveSettings_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSaveSettings.Click
        Try
            LayoutData = PivotGrid.SaveLayout()

            Try
                Cdn = "ReportName='StockandSales.ExecutiveYear' AND UserName = '" & Replace(UserName, "'", "''") & "'"
                ' Con is the field that Page_Load assigns earlier in the same request.
                RS = New Data4Sql.ReportSetting(Cdn, Con)
            Catch ex As ReportSettingNotFoundException
                RS = New Data4Sql.ReportSetting(Con)
                RS.ReportName = "StockandSales.ExecutiveYear"
                RS.UserName = UserName
            End Try
            RS.Settings = LayoutData
            RS.Update()

        Catch ex As Exception
            hdnMessage.Value = Helper.FormatErrorMessage(ex, ErrorMsgFormat.Html)
            PivotGrid.Visible = False
        End Try
    End Sub
    Protected Sub btnClear_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnClear.Click
        Try

            ' Deletes the stored layout, then reloads the ViewState snapshot and rebinds. If no
            ' row exists, the not-found exception skips both steps, so the grid stays as it is.
            Try
                Cdn = "ReportName='StockandSales.ExecutiveYear' AND UserName = '" & Replace(UserName, "'", "''") & "'"
                RS = New Data4Sql.ReportSetting(Cdn, Con)
                RS.Delete()
                Dim InitialLayoutData As String = CStr(ViewState("InitialLayout"))
                PivotGrid.LoadLayout(InitialLayoutData)
                PivotGrid.DataBind()
            Catch ex As ReportSettingNotFoundException
            End Try
        Catch ex As Exception
            hdnMessage.Value = Helper.FormatErrorMessage(ex, ErrorMsgFormat.Html)
            PivotGrid.Visible = False
        End Try
    End Sub
End Class
