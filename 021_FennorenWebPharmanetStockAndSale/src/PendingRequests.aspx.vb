' Code-behind for a page that shows the logged-in executive's pending distributor links and lets
' the executive request a new one. Page_Load checks the session, then opens a connection and binds
' the grid to the pending distributors for the session's executive id. Button1_Click asks a stored
' procedure whether the selected distributor is already linked. If not, it saves an unapproved
' link dated today and rebinds the grid. Each handler opens and closes the shared connection
' field. Eid is set in Page_Load and read in Button1_Click.
Imports Fennoren.Web.PharmaNet
Imports Fennoren.ASB
Imports System.Data
Imports Fennoren.PNet
Imports System.Configuration
Imports System.Web.UI


Partial Public Class PendingRequests
    Inherits System.Web.UI.Page

    Dim Con As IDbConnection
    Dim Cmd As IDbCommand
    Dim Adp As IDbDataAdapter
    Dim DS As DataSet
    Dim Param As IDbDataParameter
    Dim ED As Data4Sql.ExecutiveDistributorLink
    Dim code, Acode As String
    Dim ParamChar As String
    Dim Eid As Integer

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Without a universal customer code the session counts as expired. Response.Redirect ends
        ' the response, so nothing below runs.
        If Session("UniversalCustomerCode") = Nothing Then
            Session.Clear()
            Session.Abandon()
            Response.Redirect("../aspxpages/SessionExpire.aspx")
        End If

        Try
            If Not Page.IsPostBack Then
                If Session("UserName") = "" Then
                    Response.Redirect("../htmlpages/LoginRequest.htm")
                End If
            End If

            Con = Helper.GetConnection()
            Con.ConnectionString = ConfigurationManager.AppSettings("ConnectionString4SS")
            Con.Open()
            ' Button1_Click reads this field; on a postback the Load event runs before control
            ' click events, so Eid is already filled.
            Eid = CInt(Session("Executiveid"))
            ' The grid is rebound on every request, postbacks included, so it always reflects
            ' current pending rows.
            ASPxGridView1.DataSource = PNet.Data4Sql.ExecutiveDistributorLink.GetPendingDistributors(Con, Eid)
            ASPxGridView1.DataBind()


        Catch ex As Exception
            divMsg.Visible = True
            divMsg.InnerHtml = Helper.FormatErrorMessage(ex, ErrorMsgFormat.UserFormat)
        Finally
            ' Con stays Nothing if GetConnection threw, hence the check.
            If Not Con Is Nothing Then Con.Close()
        End Try
    End Sub
    
    Protected Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click
        Try
            Con = Helper.GetConnection()
            Con.ConnectionString = ConfigurationManager.AppSettings("ConnectionString4SS")
            Con.Open()
            divMsg.Visible = False
            code = AutoSuggestBox1.SelectedValue
            Dim l_Req_Date As Date = Today.Date
            Cmd = Helper.GetCommand
            Cmd.CommandType = CommandType.StoredProcedure
            Adp = Helper.GetDataAdapter
            Cmd.Connection = Con
            Param = Helper.GetParameter
            Param.ParameterName = ParamChar & "Code"
            Param.Value = code
            Cmd.Parameters.Add(Param)
            Param = Helper.GetParameter
            Param.ParameterName = ParamChar & "Eid"
            Param.Value = Eid
            Cmd.Parameters.Add(Param)
            Cmd.CommandText = "PnSp_DistributorCheck"
            Adp.SelectCommand = Cmd
            DS = New DataSet
            Adp.Fill(DS)
            ' A first cell above zero means the distributor is already linked. If no row comes
            ' back, Rows(0) throws and the Catch shows the error in divMsg.
            If DS.Tables(0).Rows(0).Item(0) > 0 Then
                divMsg.Visible = True
                Response.Write("<script defer> alert('The Distributor Already Inserted')</script>")
            Else
                ED = New Data4Sql.ExecutiveDistributorLink(Con)
                ED.DistributorCode = code
                ED.ExecutiveID = Eid
                ED.RequestedOn = l_Req_Date
                ' The link is saved unapproved, so it then appears among the pending distributors
                ' rebound below.
                ED.IsApproved = False
                ED.Update()
                ASPxGridView1.DataSource = PNet.Data4Sql.ExecutiveDistributorLink.GetPendingDistributors(Con, Eid)
                ASPxGridView1.DataBind()
            End If
            AutoSuggestBox1.Text = ""

        Catch ex As Exception
            divMsg.Visible = True
            divMsg.InnerHtml = Helper.FormatErrorMessage(ex, ErrorMsgFormat.UserFormat)
        Finally
            If Not Con Is Nothing Then Con.Close()
        End Try
    End Sub
End Class
