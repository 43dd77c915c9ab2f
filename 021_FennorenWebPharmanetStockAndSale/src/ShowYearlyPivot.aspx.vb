#Region "     NameSpaces   "
Imports DevExpress.XtraPrinting
Imports DevExpress.Export
Imports DevExpress.XtraPivotGrid
Imports DevExpress.Web.ASPxPivotGrid
Imports DevExpress.Web.ASPxPivotGrid.ASPxPivotGrid
Imports DevExpress.XtraPivotGrid.Web
Imports System.IO
Imports System.Data.SqlClient
Imports System.Data
Imports Fennoren.PNet
Imports Fennoren.PNet.Data4Sql
Imports Fennoren.Web.PharmaNet

Partial Public Class ShowYearlyPivot
    Inherits System.Web.UI.Page
#End Region
#Region "    ........VariableDecelaration........ "
    Dim ParamChar As String
    Dim Con As System.Data.Common.DbConnection
    Dim ECon As System.Data.Common.DbConnection
    Dim RS As ReportSetting
    Dim LayoutData As String
    Dim UserName As String
    Dim Cdn As String
    Dim LastUploadedDate As String
    Dim ReportDate As String
    Dim Precision, Precision4Qty As Object
    Dim StoreName As String
    Dim RegionName As String
    Dim ClientName As String
    Dim AllZone As String
    Dim ZoneCode As String
    Dim PR As PNetRegister
    Dim PC As PNetCity
    Dim AllStores As Boolean
    Dim AllRegions As Boolean
#End Region
    ''' <summary>
    ''' Builds the yearly stock-and-sales pivot from the query string. It runs the stored procedure
    ''' on the session-keyed connection, builds an HTML title from register and city data on the
    ''' second connection, binds the grid and restores the user's saved layout on the first load.
    ''' Any exception hides the grid and shows its message, and both connections are closed in
    ''' Finally.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try

#Region "    ........Instanciations........ "
            '---------------------------------------------------------------------------------------------------------
            Dim CompCode As String = Request.QueryString("DCode")
            Dim CompName As String = Request.QueryString("DName")
            Dim yr As String
            yr = ""
            ' Year is read as month/day/year. For example "3/15/2024" pads the month "3" to "03"
            ' and gives "2024-03-15". The day is not padded, so "3/5/2024" gives "2024-03-5". A
            ' missing Year throws and is reported through the outer Catch.
            If Request.QueryString("Year").Split("/"c)(0).Length = 1 Then
                yr = "0" & Request.QueryString("Year").Split("/"c)(0)
            Else
                yr = Request.QueryString("Year").Split("/"c)(0)
            End If
            Dim myDate As Object
            myDate = Request.QueryString("Year").Split("/"c)(2) & "-" & yr & "-" & Request.QueryString("Year").Split("/"c)(1)
            Dim DivCode As String = Request.QueryString("DivCode")
            UserName = Session("UserName")
            ' ECon takes its provider from Helper, but its connection string is replaced with the
            ' ConnectionString4SS app setting. It is used only for the register and city lookups.
            ECon = DirectCast(Helper.GetConnection(), System.Data.Common.DbConnection)
            ECon.ConnectionString = System.Configuration.ConfigurationManager.AppSettings("ConnectionString4SS")
            ECon.Open()
            lblErrorMsg.Visible = False
            ' The key is the server name stored in Session_Start, so the sales data source depends
            ' on the host that was requested.
            Con = DirectCast(Helper.GetWSalConnection(Session("ConnectionKey")), System.Data.Common.DbConnection)

            Con.Open()
            Dim Cmd = DirectCast(Helper.GetCommand(), System.Data.Common.DbCommand)
            Cmd.Connection = Con
            ' The provider-specific prefix is applied to each parameter name below, so the names
            ' match the provider's placeholder syntax.
            Dim ParamChar As String = Helper.GetParamChar()
            Cmd.CommandType = CommandType.StoredProcedure

            Dim Prm As Object
            Prm = Helper.GetParameter()
            Prm.ParameterName = ParamChar & "Year"
            Prm.Value = myDate
            Cmd.Parameters.Add(value:=Prm)

            Prm = Helper.GetParameter()
            Prm.ParameterName = ParamChar & "DB"
            ' The procedure receives the current database name of Con as well as the date and the
            ' division code.
            Prm.Value = Con.Database()
            Cmd.Parameters.Add(value:=Prm)

            Prm = Helper.GetParameter()
            Prm.ParameterName = ParamChar & "DCode"
            Prm.Value = DivCode
            Cmd.Parameters.Add(value:=Prm)

            Dim da = DirectCast(Helper.GetDataAdapter(), System.Data.Common.DbDataAdapter)
            Cmd.CommandText = "PnSp_YearlyStatement"
            da.SelectCommand = Cmd
            Dim ds = New DataSet
            da.Fill(ds)
            ' Only these two company codes add a freshness line to the title. SQL Server CONVERT
            ' style 106 gives "dd mon yyyy" and style 103 gives "dd/mm/yyyy". A NULL result
            ' becomes an empty string through Convert.ToString.
            If CompCode = "W0016" Then
                Cmd = DirectCast(Helper.GetCommand(), System.Data.Common.DbCommand)
                Cmd.Connection = Con
                Cmd.CommandText = "SELECT CONVERT(VARCHAR,MAX(SyncDate),106) AS SyncDate FROM DosStockNsaleImportDetail WHERE ImportedTable='ProductTrans'"
                ReportDate = Convert.ToString(Cmd.ExecuteScalar())
                Cmd.Dispose()

            ElseIf CompCode = "W0077" Then
                Cmd = DirectCast(Helper.GetCommand(), System.Data.Common.DbCommand)
                Cmd.Connection = Con
                Cmd.CommandText = "SELECT CONVERT(VARCHAR,MAX(LastBillDate),103) FROM ProductTrans"
                LastUploadedDate = Convert.ToString(Cmd.ExecuteScalar())
                Cmd.Dispose()
            End If
            ' Only the first result table decides whether there is anything to show.
            If ds.Tables(0).Rows.Count > 0 Then
                ' Quotes are doubled because the code is placed inside a filter string. The city
                ' lookup then uses the register's City value unquoted.
                PR = New PNetRegister("UniversalCustomerCode='" & Replace(CompCode, "'", "''") & "'", ECon)
                PC = New PNetCity("CityCode=" & PR.City, ECon)
                Dim Title As String
                Title = "Stock And Sales Statement For The Year Of " & Server.HtmlEncode(Helper.DateFormatYMD2DMY(myDate))
                If CompCode = "W0016" Then
                    Title = Title & "<br/>&nbsp;&nbsp;Report Updated On: " & ReportDate
                ElseIf CompCode = "W0077" Then
                    Title = Title & "<br/>&nbsp;&nbsp;Data Uploaded Upto : " & LastUploadedDate
                End If
                Title = Title & "<br/>&nbsp;&nbsp;" & Server.HtmlEncode(PR.SubscriberName.ToUpper)
                Title = Title & "<br/>&nbsp;&nbsp;Division : " & Server.HtmlEncode(CompName)
                If PR.Address1 <> "" Then
                    Title = Title & "<br/>&nbsp;&nbsp;" & Server.HtmlEncode(PR.Address1.ToUpper)
                End If
                If PR.Address2 <> "" Then
                    Title = Title & "<br/>&nbsp;&nbsp;" & Server.HtmlEncode(PR.Address2.ToUpper)
                End If
                If PR.Address3 <> "" Then
                    Title = Title & "<br/>&nbsp;&nbsp;" & Server.HtmlEncode(PR.Address3.ToUpper)
                End If
                lblTitle.Text = Title
                pivotGrid.DataSource = ds
                pivotGrid.DataBind()

                ' Save the initial layout.
                If (Not IsPostBack) And (Not IsCallback) Then
                    Me.ViewState("InitialLayout") = pivotGrid.SaveLayout()
                End If


                ' Load a layout only if it's the first page processing.
                If Not IsPostBack Then
                    Try
                        Cdn = "ReportName='StockandSales.YearlyStatementPivotGrid' AND UserName = '" & Replace(UserName, "'", "''") & "'"
                        RS = New ReportSetting(Cdn, Con)
                        LayoutData = RS.Settings
                        pivotGrid.LoadLayout(LayoutData)
                    Catch e1 As ReportSettingNotFoundException

                    End Try

                End If
            Else

                pivotGrid.Visible = False
                Rdnpl.Visible = False
                lblErrorMsg.Visible = True
                lblErrorMsg.InnerText = "No Records To Display"
            End If


#End Region
        Catch ex As Exception


            ' Any failure, such as a bad Year value or a lookup error, hides the grid and the
            ' panel and shows the exception text.
            Rdnpl.Visible = False
            lblErrorMsg.Visible = True
            pivotGrid.Visible = False
            lblErrorMsg.InnerText = ex.Message
        Finally
            ' Both connections are closed whether the load succeeds or fails.
            If ECon IsNot Nothing Then
                ECon.Close()
            End If
            If Not Con Is Nothing Then
                Con.Close()
            End If
        End Try

    End Sub


    ''' <summary>
    ''' Writes the pivot grid into memory in the format picked in listExportFormat and sends it as
    ''' the whole response. saveAs chooses between a download and inline display. An index outside
    ''' 0–5 leaves the content type and file name empty and sends zero bytes.
    ''' </summary>
    Private Sub Export(ByVal saveAs As Boolean)
        Dim ms As New MemoryStream()
        Try
            Dim bytes As Byte()
            Dim cntntTyp As String
            Dim DispoSitin As String
            Dim Filename As String

            ' Filter, column, row and data headers are printed, but only on the first page.
            ASPxPivotGridExporter1.OptionsPrint.PrintHeadersOnEveryPage = False

            ASPxPivotGridExporter1.OptionsPrint.PrintFilterHeaders = DevExpress.Utils.DefaultBoolean.True
            ASPxPivotGridExporter1.OptionsPrint.PrintColumnHeaders = DevExpress.Utils.DefaultBoolean.True
            ASPxPivotGridExporter1.OptionsPrint.PrintRowHeaders = DevExpress.Utils.DefaultBoolean.True
            ASPxPivotGridExporter1.OptionsPrint.PrintDataHeaders = DevExpress.Utils.DefaultBoolean.True


            cntntTyp = ""
            Filename = ""
            Select Case listExportFormat.SelectedIndex
                Case 0
                    cntntTyp = "application/pdf"
                    Filename = "StockandSalesSummaryPivotGrid.pdf"
                    ASPxPivotGridExporter1.ExportToPdf(ms)
                Case 1
                    cntntTyp = "application/ms-excel"
                    Filename = "StockandSalesSummaryPivotGrid.xls"
                    ASPxPivotGridExporter1.ExportToXls(ms)
                Case 2
                    cntntTyp = "multipart/related"
                    Filename = "StockandSalesSummaryPivotGrid.mht"
                    ASPxPivotGridExporter1.ExportToMht(ms, "utf-8", "ASPxPivotGrid Printing Sample", True)
                Case 3
                    cntntTyp = "text/enriched"
                    Filename = "StockandSalesSummaryPivotGrid.rtf"
                    ASPxPivotGridExporter1.ExportToRtf(ms)
                Case 4
                    cntntTyp = "text/plain"
                    Filename = "StockandSalesSummaryPivotGrid.txt"
                    ASPxPivotGridExporter1.ExportToText(ms)
                Case 5
                    cntntTyp = "text/html"
                    Filename = "StockandSalesSummaryPivotGrid.htm"
                    ASPxPivotGridExporter1.ExportToHtml(ms, "utf-8", "Stock and Sales Summary Pivot Table", True)
            End Select

            bytes = ms.ToArray()


            If saveAs Then
                DispoSitin = "attachment"
            Else
                DispoSitin = "inline"
            End If

            ' Clearing the response drops the page markup, so only the file bytes reach the
            ' client. Response.End stops the request by throwing ThreadAbortException, and the
            ' Finally block still disposes the stream.
            Response.Clear()
            Response.Buffer = False
            Response.AppendHeader("Content-Type", cntntTyp)
            Response.AppendHeader("Content-Transfer-Encoding", "binary")
            Response.AppendHeader("Content-Disposition", DispoSitin + "; filename=" + Filename)
            Response.BinaryWrite(bytes)
            Response.End()
        Finally

            If ms IsNot Nothing Then

                ms.Dispose()

            End If

        End Try

    End Sub
    ''' <summary>
    ''' Open shows the file inline, while Save sends it as an attachment through the same Export
    ''' path.
    ''' </summary>
    Protected Sub buttonOpen_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOpen.Click
        Export(False)

    End Sub

    Protected Sub buttonSaveAs_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSave.Click
        Export(True)
    End Sub

    ''' <summary>
    ''' Stores the grid's current layout for this user and report name. It updates the existing row,
    ''' or creates a new one when ReportSetting reports that none exists. It uses Con and UserName
    ''' as set by Page_Load, which runs earlier in the same postback. Errors hide the grid and show
    ''' the message.
    ''' </summary>
    Protected Sub btnSaveSettings_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSaveSettings.Click
        Try
            LayoutData = pivotGrid.SaveLayout()
            Try
                Cdn = "ReportName='StockandSales.YearlyStatementPivotGrid' AND UserName = '" & Replace(UserName, "'", "''") & "'"
                RS = New ReportSetting(Cdn, Con)
            Catch ee As ReportSettingNotFoundException
                RS = New ReportSetting(Con)
                RS.ReportName = "StockandSales.YearlyStatementPivotGrid"
                RS.UserName = UserName
            End Try
            RS.Settings = LayoutData
            RS.Update()

        Catch ex2 As Exception
            lblErrorMsg.Visible = True
            lblErrorMsg.InnerText = ex2.Message
            pivotGrid.Visible = False
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the user's saved layout, where a missing one is ignored. It then reloads the layout
    ''' captured on the first request and rebinds the grid, so the default layout is shown without a
    ''' new query.
    ''' </summary>
    Protected Sub btnClear_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClear.Click
        Try
            Try
                Cdn = "ReportName='StockandSales.YearlyStatementPivotGrid' AND UserName = '" & Replace(UserName, "'", "''") & "'"
                RS = New ReportSetting(Cdn, Con)
                RS.Delete()

            Catch e1 As ReportSettingNotFoundException

            End Try
            ' This is Nothing when the first request found no rows, because the initial layout was
            ' never saved.
            Dim InitialLayoutData As String = CStr(Me.ViewState("InitialLayout"))
            ' Load the initial layout.
            Me.pivotGrid.LoadLayout(InitialLayoutData)
            Me.pivotGrid.DataBind()

        Catch ex2 As Exception
            lblErrorMsg.Visible = True
            lblErrorMsg.InnerText = ex2.Message
            pivotGrid.Visible = False
        End Try
    End Sub
End Class
