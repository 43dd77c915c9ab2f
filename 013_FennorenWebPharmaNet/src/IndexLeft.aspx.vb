Imports Fennoren.PNet
Imports Fennoren.PNet.Data4Sql
Imports System.Configuration

Partial Class IndexLeft
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Shared by Page_Load, btnLogin_ServerClick and LoginProcess. A handler opens the connection,
    ''' LoginProcess then runs its pending-executive query on that same open connection, and the
    ''' handler's Finally block closes it afterwards.
    ''' </summary>
    Private Con As System.Data.Common.DbConnection
    Private Trans As System.Data.Common.DbTransaction
    Private TblUser As PNetRegister
    Private Tbluser1 As ExecutiveRegister
    Private TblMember As PNetMember
    ''' <summary>
    ''' Holds the login kind read from ddlOptType. A value of 0 looks the user up through
    ''' PNetRegister and a value of 1 through ExecutiveRegister. Session("Type") carries the same
    ''' number on to later requests.
    ''' </summary>
    Private opt As Integer
    ''' <summary>
    ''' Recomputed on every request and set True only at the end of Page_Load. The Load event runs
    ''' before the button's click event, so btnLogin_ServerClick and LoginProcess see the value for
    ''' the current request.
    ''' </summary>
    Private IsVms As Boolean
    Private DistCode, DistAbbr As String

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' A non-empty DistCode in the query string overwrites both distributor session values on
        ' every request. An absent or empty DistCode leaves the session as it was.
        If Request.QueryString("DistCode") <> "" Then
            Session("DistCode") = Request.QueryString("DistCode")
            Session("DistAbbr") = Request.QueryString("DistAbbr")
        End If
        If Not IsPostBack Then
            ' A distributor in session preselects the second entry of ddlOptType on the first GET.
            If Session("DistCode") <> "" Then
                ddlOptType.SelectedIndex = 1
            End If
            ' With no user name in session only the login row shows. Otherwise the stored name and
            ' password are looked up again, so the menu is rebuilt on a fresh GET without asking
            ' for credentials.
            If Session("UserName") = "" Then
                rowLogin.Visible = True
                rowResult.Visible = False
            Else
                Try
                    Con = Helper.GetConnection()
                    Con.ConnectionString = ConfigurationManager.AppSettings("ConnectionString4SS")
                    Con.Open()
                    ' Doubling single quotes keeps the user name inside its quoted literal. A
                    ' missing row raises PNetRegisterNotFoundException, which the handler below
                    ' answers by showing the login row again.
                    TblUser = New PNetRegister("UserName='" & CStr(Session("UserName")).Replace("'", "''") & "' AND Password='" & Helper.Encrypt(Session("PassWord")) & "'", Con)
                    Session("UniversalCustomerCode") = TblUser.UniversalCustomerCode
                    HiddenField1.Value = TblUser.ChiefExecutiveName
                    TblMember = New PNetMember("UserCode= '" & Session("UniversalCustomerCode") & " ' ", Con)
                    Session("AreaCode") = TblMember.AreaCode
                    Session("CityCode") = TblMember.CityCode
                    Session("DistrictCode") = TblMember.DistrictCode
                    Session("StateCode") = TblMember.StateCode
                    If Session("UserName") <> "" Then
                        ' The startup script opens the welcome page in the window named main. It
                        ' passes the chief executive name, which the browser reads back from
                        ' HiddenField1.
                        Page.ClientScript.RegisterStartupScript(Me.GetType(), "redir", "<script>window.open('../htmlpages/WelcomeUser.htm?t1=' + document.getElementById('HiddenField1').value,'main');</script>")
                    End If
                    LoginProcess()
                Catch e1 As PNetRegisterNotFoundException
                    txtUserName.Value = "User Not Found"
                    txtPassword.Value = ""
                    rowLogin.Visible = True
                    rowResult.Visible = False
                Catch e2 As Exception
                    ' Any other failure only writes its message into the user-name box and does
                    ' not change which rows are visible.
                    txtUserName.Value = "Login Failed:" & e2.Message
                Finally
                    If Not Con Is Nothing Then Con.Close()
                End Try
            End If
        End If
        ' Session("Type") is 1 only after an executive login, which hides the change-password
        ' link. Before any login the session value is Nothing, which compares as 0, so the link
        ' shows.
        If Session("Type") <> 1 Then
            hlinkChangePassword.Visible = True
        Else
            hlinkChangePassword.Visible = False
        End If
        ' Distributor mode runs on postbacks too, and it runs before the click handler. Rows
        ' hidden here can therefore be shown again by LoginProcess; for example, a wholesaler
        ' login in this mode makes rowPendingApproval and rowApprovedExecutives visible.
        If Session("DistCode") <> "" And Session("DistAbbr") <> "" Then
            hlinkNewUser.Visible = False
            rowPNH.Visible = False
            rowPN.Visible = False
            rowWSNH.Visible = False
            rowWSN.Visible = False
            rowPendingRequest.Visible = False
            rowProdEnqBreif.Visible = False
            rowProdEnqDetail.Visible = False
            rowProdEquivalence.Visible = False
            rowViewMembers.Visible = False
            rowSendReceive.Visible = False
            rowService.Visible = False
            rowOrder.Visible = False
            rowOrderFromNonMembers.Visible = False
            rowOrderList.Visible = False
            rowOrder4POFile.Visible = False
            rowOrderCopies.Visible = False
            rowUpdateInfo.Visible = False
            rowViewprofile.Visible = False
            rowCreateWishList.Visible = False
            rowWishList.Visible = False
            rowPreferedSuppliers.Visible = False
            rowOfferUpdate.Visible = False
            rowApprovedExecutives.Visible = False
            rowPendingApproval.Visible = False
            rowReport.Visible = False
            IsVms = True
        End If
    End Sub

    ''' <summary>
    ''' UserName and Type are written to the session before the lookup. A failed lookup therefore
    ''' still leaves them set, while the catch blocks show "User Not Found" or the error text.
    ''' </summary>
    Protected Sub btnLogin_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnLogin.ServerClick
        Try
            Con = Helper.GetConnection()
            Con.ConnectionString = ConfigurationManager.AppSettings("ConnectionString4SS")
            Con.Open()
            opt = CInt(ddlOptType.Value)
            Session("Type") = opt
            Session("UserName") = txtUserName.Value.ToLower
            If opt = 0 Then
                TblUser = New PNetRegister("UserName='" & txtUserName.Value.Replace("'", "''") & "' AND Password='" & Replace(Helper.Encrypt(txtPassword.Value), "'", "''") & "'", Con)
                Session("UniversalCustomerCode") = TblUser.UniversalCustomerCode
                ' With a distributor in session, the member's code must equal DistCode, ignoring
                ' case and outer spaces. For example, "W0012 " against "w0012" passes, while any
                ' other code opens Message.aspx and the handler stops.
                If Session("UniversalCustomerCode").ToString.Trim.ToLower <> CStr(Session("DistCode") & "").Trim.ToLower And Session("DistCode") <> "" Then
                    Page.ClientScript.RegisterStartupScript(Me.GetType(), "redir", "<script>window.open('../Distributorpages/Message.aspx','main');</script>")
                    Exit Sub
                End If
                ' Without a distributor in session, the two codes listed here are turned away in
                ' the same way.
                If Session("DistCode") = "" And (Session("UniversalCustomerCode").ToString.ToLower = "w0005" Or Session("UniversalCustomerCode").ToString.ToLower = "w0020") Then
                    Page.ClientScript.RegisterStartupScript(Me.GetType(), "redir", "<script>window.open('../Distributorpages/Message.aspx','main');</script>")
                    Exit Sub
                End If
                Session("Executiveid") = TblUser.ChiefExecutiveName
                HiddenField1.Value = TblUser.ChiefExecutiveName
                TblMember = New PNetMember("UserCode= '" & Session("UniversalCustomerCode") & " ' ", Con)
                Session("AreaCode") = TblMember.AreaCode
                Session("CityCode") = TblMember.CityCode
                Session("DistrictCode") = TblMember.DistrictCode
                Session("StateCode") = TblMember.StateCode
                ' Must come after the session codes are set and while Con is still open, because
                ' LoginProcess reads UniversalCustomerCode and queries on Con.
                LoginProcess()
                If Session("DistCode") <> "" Then
                    ' The distributor values from the query string are URL-encoded and then
                    ' JavaScript-string-encoded before being placed inside the script's quoted
                    ' literal.
                    Page.ClientScript.RegisterStartupScript(Me.GetType(), "redir", "<script>window.open('WelcomeUser.aspx?t1=' + document.getElementById('HiddenField1').value + '&DistCode=" & System.Web.HttpUtility.JavaScriptStringEncode(System.Web.HttpUtility.UrlEncode(Request.QueryString("DistCode"))) & "&DistAbbr=" & System.Web.HttpUtility.JavaScriptStringEncode(System.Web.HttpUtility.UrlEncode(Request.QueryString("DistAbbr"))) & "','main');</script>")
                Else
                    Page.ClientScript.RegisterStartupScript(Me.GetType(), "redir", "<script>window.open('../htmlpages/WelcomeUser.htm?t1=' + document.getElementById('HiddenField1').value,'main');</script>")
                End If

                ' The plain password is kept in the session because Page_Load encrypts and looks
                ' it up again on later non-postback requests.
                Session("UserName") = txtUserName.Value.ToLower
                Session("PassWord") = txtPassword.Value
                If Request.QueryString("DistCode") <> "" Then
                    Session("DistCode") = Request.QueryString("DistCode")
                    Session("DistAbbr") = Request.QueryString("DistAbbr")
                End If
            ElseIf opt = 1 Then
                ' Executive logins are looked up by UserId with the same quote doubling. A missing
                ' row raises ExecutiveRegisterNotFoundException.
                Tbluser1 = New ExecutiveRegister("UserId='" & txtUserName.Value.Replace("'", "''") & "' AND Password='" & Replace(Helper.Encrypt(txtPassword.Value), "'", "''") & "'", Con)
                Session("UserId") = Tbluser1.UserID
                Session("Executiveid") = Tbluser1.ExecutiveID
                ' In distributor mode the lower-cased user name must end with "@" plus the
                ' lower-cased DistAbbr; for example, "sales@abc" passes for DistAbbr "ABC".
                ' Outside this mode, any name containing "@" is sent to Message.aspx.
                If IsVms Then
                    If Not Session("UserName").ToString.EndsWith("@" & Session("DistAbbr").ToLower()) Then
                        Page.ClientScript.RegisterStartupScript(Me.GetType(), "redir", "<script>window.open('../Distributorpages/Message.aspx','main');</script>")
                        Exit Sub
                    Else
                        UpdateExecutiveLog()
                    End If
                ElseIf Session("UserName").ToString.Contains("@") Then
                    Page.ClientScript.RegisterStartupScript(Me.GetType(), "redir", "<script>window.open('../Distributorpages/Message.aspx','main');</script>")
                    Exit Sub
                End If
                ' Appending Date.Now makes the report URL differ on each login.
                Page.ClientScript.RegisterStartupScript(Me.GetType(), "redir", "<script>window.open('ExecutiveReport.aspx?t=" & Date.Now & "','main');</script>")
                LoginProcess()
            End If
            ' Runs for every opt value. When opt is neither 0 nor 1, no lookup happens, yet the
            ' name is stored and the form is cleared.
            Session("UserName") = txtUserName.Value.ToLower
            If Request.QueryString("DistCode") <> "" Then
                Session("DistCode") = Request.QueryString("DistCode")
                Session("DistAbbr") = Request.QueryString("DistAbbr")
            End If
            ' Resets the boxes only after a successful pass. Failures skip this and leave their
            ' message in the user-name box instead.
            Clear()
        Catch e1 As PNetRegisterNotFoundException
            txtUserName.Value = "User Not Found"
            txtPassword.Value = ""
        Catch e1 As ExecutiveRegisterNotFoundException
            txtUserName.Value = "User Not Found"
            txtPassword.Value = ""
        Catch e2 As Exception
            txtUserName.Value = "Login Failed:" & e2.Message
        Finally
            If Not Con Is Nothing Then Con.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Puts fixed placeholder text back into both input boxes.
    ''' </summary>
    Private Sub Clear()
        txtUserName.Value = "username"
        txtPassword.Value = "test"
    End Sub

    ''' <summary>
    ''' Swaps the login row for the result row, then shapes the menu by the first character of
    ''' UniversalCustomerCode (Mid is 1-based). Codes starting with "R" or "W" get their own setups,
    ''' and any other value, including an empty code, gets the reporting menu.
    ''' </summary>
    Private Sub LoginProcess()
        rowLogin.Visible = False
        rowResult.Visible = True
        lblResult.Text = Session("UserName").ToString.ToUpper
        If Mid(Session("UniversalCustomerCode"), 1, 1) = "R" Then
            hlinkWishList.NavigateUrl = "../aspxpages/WishListSent.aspx"
            hlinkOrderCopies.NavigateUrl = "../aspxpages/RetailerOrderCopies.aspx"
            rowPendingApproval.Visible = False
            rowPendingRequest.Visible = False
            rowApprovedExecutives.Visible = False
            rowReport.Visible = False
        ElseIf Mid(Session("UniversalCustomerCode"), 1, 1) = "W" Then
            If Not IsVms Then
                hlinkWishList.NavigateUrl = "../aspxpages/WishListReceived.aspx"
                hlinkWishList.Text = "View WishList"
                hlinkOrderCopies.NavigateUrl = "../aspxpages/WholesalerOrderCopies.aspx"
                rowReport.Visible = False
                rowPendingRequest.Visible = False
                rowSendReceive.Visible = False
                rowCreateWishList.Visible = False
                rowPreferedSuppliers.Visible = False
                rowOrderFromNonMembers.Visible = False
                rowOrder4POFile.Visible = False
                rowOrderList.Visible = False
                ' The count shown is the number of rows in the first table that GetExecutives
                ' returns for this customer. It runs on the shared Con, so Con must be open when
                ' LoginProcess is called.
                hlinkPendingApproval.Text = "PendingApproval (" & ExecutiveDistributorLink.GetExecutives(Con, Session("UniversalCustomerCode")).Tables(0).Rows.Count & ")"
            Else
                ' Distributor mode adds the distributor report, pending approval, executive log
                ' and approved-executive rows. These are shown after Page_Load's hiding, so they
                ' stay visible.
                rowDistributorReport.Visible = True
                rowPendingApproval.Visible = True
                rowExecutiveLog.Visible = True
                rowApprovedExecutives.Visible = True
                hlinkPendingApproval.Text = "PendingApproval (" & ExecutiveDistributorLink.GetExecutives(Con, Session("UniversalCustomerCode")).Tables(0).Rows.Count & ")"

            End If
            ' Shown for wholesaler codes both inside and outside distributor mode.
            rowResetPassword.Visible = True
        Else
            ' Codes that start with neither letter lose the ordering and wish-list rows and keep
            ' only the report row switched on.
            rowSendReceive.Visible = False
            rowOrder.Visible = False
            rowOrder4POFile.Visible = False
            rowOrderCopies.Visible = False
            rowOrderFromNonMembers.Visible = False
            rowOrderList.Visible = False
            rowUpdateInfo.Visible = False
            rowOfferUpdate.Visible = False
            rowPendingApproval.Visible = False
            rowApprovedExecutives.Visible = False
            rowViewprofile.Visible = False
            rowCreateWishList.Visible = False
            rowWishList.Visible = False
            rowPreferedSuppliers.Visible = False
            rowReport.Visible = True
        End If

    End Sub
    Private Sub IndexLeft_Unload(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Unload
    End Sub
    ''' <summary>
    ''' Writes one ExecutiveLog row for an executive login in distributor mode. It uses its own
    ''' local connection, separate from the shared Con that the caller still holds open.
    ''' </summary>
    Private Sub UpdateExecutiveLog()
        Dim Con As System.Data.Common.DbConnection = Nothing
        Dim Tbl As ExecutiveLog
        Dim IPAddress As String
        Try
            Con = Helper.GetConnection()
            Con.ConnectionString = ConfigurationManager.AppSettings("ConnectionString4SS")
            Con.Open()
            ' The forwarded-for header is preferred. When it is absent, ServerVariables gives
            ' Nothing, which equals String.Empty in Visual Basic, so REMOTE_ADDR is used instead.
            IPAddress = Request.ServerVariables("HTTP_X_FORWARDED_FOR")
            If IPAddress = String.Empty Then
                IPAddress = Request.ServerVariables("REMOTE_ADDR")
            End If
            Tbl = New ExecutiveLog(Con)
            Tbl.DistributorCode = Session("DistCode")
            Tbl.ExecutiveID = Session("Executiveid")
            Tbl.LogDate = Helper.GetDateOnly()
            Tbl.LogTime = Helper.GetDateTime()
            Tbl.IPAddress = IPAddress
            Tbl.Update()
        Catch e As Exception
            ' Passing the error up lets btnLogin_ServerClick show "Login Failed:" with its
            ' message. The Finally block still closes the local connection first.
            Throw e
        Finally
            If Not Con Is Nothing Then Con.Close()
        End Try
    End Sub
End Class
