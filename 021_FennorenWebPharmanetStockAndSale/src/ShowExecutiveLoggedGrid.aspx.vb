' Shows a per-division executive log report in a DevExpress grid, in one of three modes (Abstract,
' Details or Summary) chosen by the query string. Page_Load reads session and query values, opens
' two connections and calls BindGridView on every request. BindGridView runs the mode's stored
' procedure and builds the HTML grid title. Per-user grid layouts are kept as report settings on
' the second connection, keyed by report name and user name: they are loaded on first view,
' written by btnSaveSettings and deleted by btnClear. Export turns the title into plain text and
' streams the grid as PDF, XLS or RTF, and RenderBrick aligns the exported title like the
' on-screen one.
Imports System
Imports System.Configuration
Imports System.Data
Imports System.Data.Common
Imports System.Web
Imports System.Web.UI

Imports DevExpress.Web.ASPxGridView
Imports DevExpress.Web.ASPxGridView.Export
Imports System.Web.UI.WebControls
Imports System.IO

Imports Fennoren
Imports Fennoren.PNet
Imports Fennoren.PNet.Data4Sql
Imports Fennoren.Web.PharmaNet

Public Class ShowExecutiveLoggedGrid
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Holds raw session and query-string values. DCode becomes DBNull for all divisions, so the
    ''' procedure receives a null division parameter.
    ''' </summary>
    Private DCode, DName, FromDate, ToDate, UserName, AllDivision, Month As Object
    Dim ECon As DbConnection
    Dim Cmd As DbCommand
    Dim Adp As DbDataAdapter
    Dim DS As DataSet
    Dim Con As DbConnection
    Dim RS As ReportSetting
    Dim PageTitle As String
    Dim PageTitleExport As String
    Dim Cdn As String
    Dim LayoutData As String
    Dim Mode As String
    Dim FromDateFormat As String = ""
    Dim ToDateFormat As String = ""
    Dim Con1 As DbConnection
    Dim DistCode As String
    Dim GridTitleAligment As String

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            UserName = Session("UserName")
            DistCode = CStr(Session("DistCode"))
            Con = Helper.GetConnection
            Con.ConnectionString = ConfigurationManager.AppSettings("ConnectionString4SS")
            Con.Open()
            AllDivision = Request.QueryString("AllDivision")
            Mode = Request.QueryString("Mode")

            ' Late-bound comparison: a query value of "True" in any letter case selects all
            ' divisions, and a missing value takes the single-division branch.
            If AllDivision = True Then
                DCode = DBNull.Value

            Else
                DCode = Request.QueryString("DivCode")
                DName = Request.QueryString("DName")

            End If
            ' Second connection, chosen by the session's ConnectionKey; it serves the option
            ' lookup and every ReportSetting read, save or delete.
            Con1 = Helper.GetWSalConnection(CStr(Session("ConnectionKey")))
            Con1.Open()

            ' "0" means left and "1" means centre; any other value, including none, means right.
            ' RenderBrick uses the same mapping for exports.
            GridTitleAligment = Helper.GetOptionParamValue("PGridTitleAlignment", Con1, Nothing)
            If Mode = "Abstract" Or Mode = "Details" Then
                FromDate = Request.QueryString("FromDate")
                ToDate = Request.QueryString("ToDate")
                ' Reorders dd/mm/yyyy into yyyy-mm-dd without padding, e.g. "05/03/2024" becomes
                ' "2024-03-05" and "5/3/2024" becomes "2024-3-5". A missing or malformed date
                ' throws here and is shown by the Catch below.
                FromDateFormat = FromDate.Split("/")(2) & "-" & FromDate.Split("/")(1) & "-" & FromDate.Split("/")(0)
                ToDateFormat = ToDate.Split("/")(2) & "-" & ToDate.Split("/")(1) & "-" & ToDate.Split("/")(0)
            End If
            If Mode = "Summary" Then
                Dim MonthNo As String = ""
                ' The first SMonth part is padded to two digits and moved to the middle, e.g.
                ' "3/01/2024" becomes "2024-03-01"; the second part is used unchanged as the day.
                If Request.QueryString("SMonth").Split("/")(0).Length = 1 Then
                    MonthNo = "0" & Request.QueryString("SMonth").Split("/")(0)
                Else
                    MonthNo = Request.QueryString("SMonth").Split("/")(0)
                End If
                Month = Request.QueryString("SMonth").Split("/")(2) & "-" & MonthNo & "-" & Request.QueryString("SMonth").Split("/")(1)
            End If
            ' Runs on postbacks too, so the grid has data for callbacks, exports and the settings
            ' buttons.
            Call BindGridView()

        Catch ex As Exception
            ' Any failure in loading or binding hides the grid and its panel and shows the
            ' exception message instead.
            divNo.Visible = True
            divNo.InnerText = ex.Message
            grvExecutiveLogged.Visible = False
            ASPxRoundPanel2.Visible = False
        End Try
    End Sub

    Protected Sub Page_Unload(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Unload
        If Con IsNot Nothing Then Con.Dispose()
        If Con1 IsNot Nothing Then Con1.Dispose()
    End Sub


    Private Sub BindGridView()
        Try
            Cmd = Helper.GetCommand
            Adp = Helper.GetDataAdapter

            Cmd.Connection = Con
            ' Each mode maps to one procedure; any other Mode value sets no procedure name.
            If Mode = "Abstract" Then
                Cmd.CommandText = "PnSp_GetExecutiveLog4Abstract_New"

            ElseIf Mode = "Details" Then
                Cmd.CommandText = "PnSp_GetExecutiveLog4Detail_New"

            ElseIf Mode = "Summary" Then
                Cmd.CommandText = "PnSp_GetExecutiveLog4Summary_New"

            End If
            Cmd.CommandType = CommandType.StoredProcedure

            ' Parameter names must match the procedures. Dcode and DistCode are always sent, then
            ' either the FDate/TDate pair or Month, depending on mode.
            Cmd.Parameters.Add(Factory.CreateParameter(Con, "Dcode", DCode))
            Cmd.Parameters.Add(Factory.CreateParameter(Con, "DistCode", DistCode))

            If Mode = "Abstract" Or Mode = "Details" Then
                Cmd.Parameters.Add(Factory.CreateParameter(Con, "FDate", FromDateFormat))
                Cmd.Parameters.Add(Factory.CreateParameter(Con, "TDate", ToDateFormat))
            ElseIf Mode = "Summary" Then
                Cmd.Parameters.Add(Factory.CreateParameter(Con, "Month", Month))
            End If

            Adp.SelectCommand = Cmd

            DS = New DataSet
            ' Only the first result table is used below.
            Adp.Fill(DS)

            PageTitle = " Divisionwise Logged Report"
            If AllDivision = True Then
                PageTitle += "<br/> Division : All Divisions"
            Else
                ' The title is rendered as HTML, so the query-supplied division name is encoded;
                ' the all-divisions text is fixed.
                PageTitle += "<br/> Division : " & HttpUtility.HtmlEncode(CStr(DName))

            End If
            If Mode = "Abstract" Or Mode = "Details" Then
                PageTitle &= "<br/> From Date : "
                ' The title shows the yyyy-mm-dd strings sent to the procedure after
                ' Helper.DateFormatYMD2DMY, not the raw query values.
                PageTitle &= Helper.DateFormatYMD2DMY(FromDateFormat)
                PageTitle &= " To Date : "
                PageTitle &= Helper.DateFormatYMD2DMY(ToDateFormat)

            ElseIf Mode = "Summary" Then
                PageTitle &= " <br/> For the Month : "
                PageTitle &= Helper.DateFormatYMD2DMY(CStr(Month))

            End If

            grvExecutiveLogged.SettingsText.Title = PageTitle
            If GridTitleAligment = "0" Then
                grvExecutiveLogged.Styles.TitlePanel.HorizontalAlign = HorizontalAlign.Left
            ElseIf GridTitleAligment = "1" Then
                grvExecutiveLogged.Styles.TitlePanel.HorizontalAlign = HorizontalAlign.Center
            Else
                grvExecutiveLogged.Styles.TitlePanel.HorizontalAlign = HorizontalAlign.Right
            End If

            ' An empty result hides the grid and panel and shows "No Record Found" instead of an
            ' empty grid.
            If DS.Tables(0).Rows.Count > 0 Then
                grvExecutiveLogged.Visible = True
                ASPxRoundPanel2.Visible = True

                grvExecutiveLogged.DataSource = DS.Tables(0)
                grvExecutiveLogged.DataBind()

                ' Captured only on the first full load, before any saved layout is applied, so
                ' btnClear has the default layout to return to. ViewState carries it across
                ' postbacks.
                If (Not IsPostBack) And (Not IsCallback) Then
                    Me.ViewState("InitialLayout") = grvExecutiveLogged.SaveClientLayout()
                End If

                ' A saved layout is applied only on the first request, because later postbacks
                ' keep the grid's own client state. Cdn is a filter string with single quotes in
                ' UserName doubled, e.g. O'Neil becomes O''Neil. A missing setting raises
                ' ReportSettingNotFoundException, and the default layout is then kept.
                If Not Page.IsPostBack Then
                    Try
                        If Mode = "Abstract" Then
                            Cdn = "ReportName='ExecutiveLoggedAbstract.Report' AND UserName = '" & Replace(CStr(UserName), "'", "''") & "'"
                        ElseIf Mode = "Details" Then
                            Cdn = "ReportName='ExecutiveLoggedDetails.Report' AND UserName = '" & Replace(CStr(UserName), "'", "''") & "'"
                        ElseIf Mode = "Summary" Then
                            Cdn = "ReportName='ExecutiveLoggedSummary.Report' AND UserName = '" & Replace(CStr(UserName), "'", "''") & "'"
                        End If
                        RS = New ReportSetting(Cdn, Con1)
                        LayoutData = RS.Settings
                        grvExecutiveLogged.LoadClientLayout(LayoutData)
                    Catch ex As ReportSettingNotFoundException
                    End Try
                End If
            Else
                grvExecutiveLogged.Visible = False
                ASPxRoundPanel2.Visible = False

                divNo.Visible = True
                divNo.InnerText = "No Record Found"
            End If

        Catch ex As Exception
            ' Passes the failure up to Page_Load's handler, which shows the message.
            Throw ex
        End Try
    End Sub


    ''' <summary>
    ''' saveAs is passed unchanged to the exporter's write call as its save-as flag; Open passes
    ''' False and Save As passes True.
    ''' </summary>
    Private Sub Export(ByVal saveAs As Boolean)
        Try
            Using os As MemoryStream = New MemoryStream
                Dim contentType As String
                Dim fileName As String

                contentType = ""
                fileName = "DivisionWiseLoggedReport"
                ' Exported titles are plain text, so <br/> becomes CR LF and entities are decoded;
                ' for example, "A &amp; B" becomes "A & B".
                PageTitleExport = HttpUtility.HtmlDecode(PageTitle.Replace("<br/>", Chr(13) & Chr(10)).Replace("&nbsp;", " "))
                ' The title is replaced only for this response. It is rebuilt as HTML by
                ' BindGridView on the next request.
                grvExecutiveLogged.SettingsText.Title = PageTitleExport.Replace("&nbsp;", " ")

                ' 0 is PDF, 1 is XLS and 2 is RTF; any other selection writes nothing.
                Select Case Me.listExportFormat.SelectedIndex
                    Case 0
                        contentType = "application/pdf"
                        ASPxGridViewExporter1.WritePdfToResponse(fileName, saveAs)
                        Exit Select
                    Case 1
                        contentType = "application/ms-excel"
                        ASPxGridViewExporter1.WriteXlsToResponse(fileName, saveAs)
                        Exit Select
                    Case 2
                        contentType = "text/enriched"
                        ASPxGridViewExporter1.WriteRtfToResponse(fileName, saveAs)
                        Exit Select
                End Select
            End Using
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Protected Sub buttonOpen_Click(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Export(False)
        Catch ex As Exception
            Response.Write(ex.Message)
        End Try
    End Sub

    Protected Sub buttonSaveAs_Click(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Export(True)
        Catch ex As Exception
            Response.Write(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Updates the user's existing setting for this mode. When none exists, it creates a new one
    ''' with report name and user name, then stores the current client layout via Update.
    ''' </summary>
    Protected Sub btnSaveSettings_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSaveSettings.Click
        Try
            LayoutData = grvExecutiveLogged.SaveClientLayout()
            Try
                ' Same report-name and user filter as in BindGridView.
                If Mode = "Abstract" Then
                    Cdn = "ReportName='ExecutiveLoggedAbstract.Report' AND UserName = '" & Replace(CStr(UserName), "'", "''") & "'"
                ElseIf Mode = "Details" Then
                    Cdn = "ReportName='ExecutiveLoggedDetails.Report' AND UserName = '" & Replace(CStr(UserName), "'", "''") & "'"
                ElseIf Mode = "Summary" Then
                    Cdn = "ReportName='ExecutiveLoggedSummary.Report' AND UserName = '" & Replace(CStr(UserName), "'", "''") & "'"
                End If
                RS = New ReportSetting(Cdn, Con1)
            Catch ex As ReportSettingNotFoundException
                RS = New ReportSetting(Con1)
                If Mode = "Abstract" Then
                    RS.ReportName = "ExecutiveLoggedAbstract.Report"
                ElseIf Mode = "Details" Then
                    RS.ReportName = "ExecutiveLoggedDetails.Report"
                ElseIf Mode = "Summary" Then
                    RS.ReportName = "ExecutiveLoggedSummary.Report"
                End If
                RS.UserName = UserName
            End Try
            RS.Settings = LayoutData
            RS.Update()
        Catch ex As Exception
            divNo.InnerText = ex.Message
            grvExecutiveLogged.Visible = False
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the user's saved setting and restores the layout captured in ViewState on first
    ''' load. If no setting exists, the not-found exception skips the restore, so the grid keeps its
    ''' current layout.
    ''' </summary>
    Protected Sub btnClear_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnClear.Click
        Try
            Dim InitialLayout As String
            Try
                If Mode = "Abstract" Then
                    Cdn = "ReportName='ExecutiveLoggedAbstract.Report' AND UserName = '" & Replace(CStr(UserName), "'", "''") & "'"
                ElseIf Mode = "Details" Then
                    Cdn = "ReportName='ExecutiveLoggedDetails.Report' AND UserName = '" & Replace(CStr(UserName), "'", "''") & "'"
                ElseIf Mode = "Summary" Then
                    Cdn = "ReportName='ExecutiveLoggedSummary.Report' AND UserName = '" & Replace(CStr(UserName), "'", "''") & "'"
                End If
                RS = New ReportSetting(Cdn, Con1)
                RS.Delete()
                InitialLayout = Me.ViewState("InitialLayout")
                grvExecutiveLogged.LoadClientLayout(InitialLayout)
                grvExecutiveLogged.DataBind()
            Catch ex As ReportSettingNotFoundException
            End Try
        Catch ex As Exception
            divNo.InnerText = ex.Message
            grvExecutiveLogged.Visible = False
        End Try
    End Sub
    ''' <summary>
    ''' Only title rows are changed. Near and Far give left and right alignment in left-to-right
    ''' text, matching the on-screen "0"/"1"/other mapping.
    ''' </summary>
    Private Sub ASPxGridViewExporter1_RenderBrick(sender As Object, e As ASPxGridViewExportRenderingEventArgs) Handles ASPxGridViewExporter1.RenderBrick
        If e.RowType = GridViewRowType.Title Then
            If GridTitleAligment = "0" Then
                e.BrickStyle.SetAlignment(DevExpress.Utils.HorzAlignment.Near, DevExpress.Utils.VertAlignment.Center)
            ElseIf GridTitleAligment = "1" Then
                e.BrickStyle.SetAlignment(DevExpress.Utils.HorzAlignment.Center, DevExpress.Utils.VertAlignment.Center)
            Else
                e.BrickStyle.SetAlignment(DevExpress.Utils.HorzAlignment.Far, DevExpress.Utils.VertAlignment.Center)
            End If
        End If
    End Sub
End Class
