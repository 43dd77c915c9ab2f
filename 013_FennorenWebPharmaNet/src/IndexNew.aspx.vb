Imports Fennoren.PNet
Imports Fennoren.Web.PharmaNet.Helper
Imports System.Web.UI
Imports System.Web.UI.WebControls

Imports Fennoren.PNet.Data4Sql

Partial Public Class IndexNew
    Inherits System.Web.UI.Page
    ''' <summary>
    ''' Connection shared by Page_Load, btnLogin_ServerClick and LoginProcess. LoginProcess counts
    ''' pending executives through it, so it must run while this connection is open, before the
    ''' Finally blocks close it.
    ''' </summary>
    Dim Con As System.Data.Common.DbConnection
    Dim Trans As System.Data.Common.DbTransaction
    ''' <summary>
    ''' Holds the register row found by the user-name and password filter. It is read only within
    ''' the request that loaded it.
    ''' </summary>
    Dim TblUser As PNetRegister
    Dim Tbluser1 As ExecutiveRegister
    Dim TblMember As PNetMember
    Dim opt As Integer

    ''' <summary>
    ''' A new page instance is built for each request, so this starts False every time. It becomes
    ''' True only in Page_Load when both DistCode and DistAbbr are in session. Because Page_Load
    ''' runs before the button's click handler, btnLogin_ServerClick sees the value set earlier in
    ''' the same postback.
    ''' </summary>
    Private IsVms As Boolean
    Private DistCode As String
    Private DistAbbr As String

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load


        ' On a fresh (non-postback) request the distributor context is wiped first. The
        ' query-string copy below then restores it only when the URL carries DistCode.
        If Not Page.IsPostBack Then
            Session("DistCode") = ""
            Session("DistAbbr") = ""
        End If

        ' This runs on postbacks too, so the query string keeps overriding whatever distributor
        ' values the session holds.
        If Request.QueryString("DistCode") <> "" Then
            Session.Item("DistCode") = Request.QueryString("DistCode")
            Session.Item("DistAbbr") = Request.QueryString("DistAbbr")
        End If

        If Not Page.IsPostBack Then
            If Session.Item("DistCode") <> "" Then
                ' With a distributor in session, the second entry of the login-type list is
                ' preselected.
                ddlOptType.SelectedIndex = 1
            End If

            ' Session returns Object, and VB string comparison treats Nothing as empty, so a
            ' session with no UserName also shows the login row.
            If Session("UserName") = "" Then
                Me.rowLogin.Visible = True
                Me.rowResult.Visible = False
                Me.rowResult.Height = 0
                Me.trLogin.Height = 232
            Else
                Dim PNetRegisterError As PNetRegisterNotFoundException

                Try

                    Con = Helper.GetConnection()

                    Con.ConnectionString = _
                        System.Configuration.ConfigurationManager.AppSettings.Get("ConnectionString4SS")
                    Con.Open()
                    ' Re-authenticates a returning user from the name and plain password that
                    ' btnLogin_ServerClick saved in session. The password is encrypted again here
                    ' so it can be compared with the stored value.
                    TblUser = New PNetRegister("UserName='" & Replace(CStr(Session.Item("UserName")), "'", "''") & "' AND Password='" & Helper.Encrypt(Session("PassWord")) & "'", Con)
                    Session("UniversalCustomerCode") = TblUser.UniversalCustomerCode
                    HiddenField1.Value = TblUser.ChiefExecutiveName
                    TblMember = New PNetMember("UserCode= '" & Session("UniversalCustomerCode") & " ' ", Con)
                    Session("AreaCode") = TblMember.AreaCode
                    Session("CityCode") = TblMember.CityCode
                    Session("DistrictCode") = TblMember.DistrictCode
                    Session("StateCode") = TblMember.StateCode

                    If Session.Item("UserName") <> "" Then
                        ' The client script reads the hidden field by the id 'HiddenField1' and
                        ' opens the welcome page in the window named 'main', passing the chief
                        ' executive name as t1.
                        Page.ClientScript.RegisterStartupScript(Me.GetType(), "redir", "<script>window.open('../htmlpages/WelcomeUser.htm?t1=' + document.getElementById('HiddenField1').value,'main');</script>")
                    End If


                    ' On the first load IsVms is still False at this point, because it is only set
                    ' further down. So a W-coded user gets the non-IsVms menu here, and the
                    ' distributor block below then hides more rows.
                    LoginProcess()

                Catch ex As PNetRegisterNotFoundException
                    PNetRegisterError = ex
                    ' A missing register row puts the message into the user-name box and shows the
                    ' login form again. Any other error leaves the rows as they were.
                    txtUserName.Value = "User Not Found"
                    txtPassword.Value = ""
                    Me.rowLogin.Visible = True
                    Me.rowResult.Visible = False
                Catch ex As Exception
                    txtUserName.Value = "Login Failed:" + ex.Message
                Finally
                    If Not Con Is Nothing Then
                        Con.Close()
                    End If
                End Try
            End If
        End If
        ' Runs on every request. When both distributor values are present, it hides most menu rows
        ' and sets IsVms for the rest of this request.
        If Session("DistCode") <> "" And Session("DistAbbr") <> "" Then
            hlinkNewUser.Visible = False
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

    Protected Sub btnLogin_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim PNetRegisterError As PNetRegisterNotFoundException
        Dim ExecutiveRegisterError As ExecutiveRegisterNotFoundException

        Try

            Con = Helper.GetConnection()

            Con.ConnectionString = _
                System.Configuration.ConfigurationManager.AppSettings.Get("ConnectionString4SS")
            Con.Open()

            ' The string value is converted implicitly to Integer. A non-numeric value throws, and
            ' the generic Catch reports it as "Login Failed:".
            opt = ddlOptType.Value
            Session("Type") = opt
            Session("UserName") = txtUserName.Value.ToLower

            Select Case opt
                Case 0
                    TblUser = New PNetRegister("UserName='" & txtUserName.Value.Replace("'", "''") & "' AND Password='" & Replace(Helper.Encrypt(txtPassword.Value), "'", "''") & "'", Con)
                    Session("UniversalCustomerCode") = TblUser.UniversalCustomerCode

                    ' When a distributor is in session, the logged-in customer code must match
                    ' DistCode after trimming and lower-casing. Otherwise the message page opens
                    ' and the method exits; Finally still closes the connection.
                    If Session.Item("UniversalCustomerCode").ToString.Trim.ToLower <> Session.Item("DistCode").ToString.Trim.ToLower And _
                         Session.Item("DistCode") <> "" Then
                        Page.ClientScript.RegisterStartupScript(Me.GetType(), "redir", "<script>window.open('../Distributorpages/Message.aspx','main');</script>")
                        Exit Sub
                    ElseIf Session.Item("DistCode") = "" And (Session.Item("UniversalCustomerCode").ToString.ToLower = "w0005" Or Session.Item("UniversalCustomerCode").ToString.ToLower = "w0020") Then
                        Page.ClientScript.RegisterStartupScript(Me.GetType(), "redir", "<script>window.open('../Distributorpages/Message.aspx','main');</script>")
                        Exit Sub
                    End If

                    Session.Item("Executiveid") = TblUser.ChiefExecutiveName
                    HiddenField1.Value = TblUser.ChiefExecutiveName
                    TblMember = New PNetMember("UserCode= '" & Session("UniversalCustomerCode") & " ' ", Con)
                    Session("AreaCode") = TblMember.AreaCode
                    Session("CityCode") = TblMember.CityCode
                    Session("DistrictCode") = TblMember.DistrictCode
                    Session("StateCode") = TblMember.StateCode

                    ' LoginProcess needs Con still open, because it queries pending executives for
                    ' W codes.
                    LoginProcess()
                    If Session.Item("DistCode") <> "" Then
                        ' DistCode and DistAbbr are taken from the query string, not the session,
                        ' and passed through ScriptUrlValue because they sit inside a
                        ' single-quoted JavaScript string.
                        Page.ClientScript.RegisterStartupScript(Me.GetType(), "redir", "<script>window.open('WelcomeUser.aspx?t1=' + document.getElementById('HiddenField1').value + '&DistCode=" & ScriptUrlValue(Request.QueryString("DistCode")) & "&DistAbbr=" & ScriptUrlValue(Request.QueryString("DistAbbr")) & "','main');</script>")
                    Else
                        Page.ClientScript.RegisterStartupScript(Me.GetType(), "redir", "<script>window.open('../htmlpages/WelcomeUser.htm?t1=' + document.getElementById('HiddenField1').value,'main');</script>")
                    End If
                    Session("UserName") = txtUserName.Value.ToLower
                    ' The plain password is kept in session so that a later non-postback load can
                    ' rebuild the user through Page_Load.
                    Session("PassWord") = txtPassword.Value

                    If Request.QueryString("DistCode") <> "" Then
                        Session.Item("DistCode") = Request.QueryString("DistCode")
                        Session.Item("DistAbbr") = Request.QueryString("DistAbbr")
                    End If

                Case 1 'Executive
                    Tbluser1 = New ExecutiveRegister("UserId='" & txtUserName.Value.Replace("'", "''") & "' AND Password='" & Replace(Helper.Encrypt(txtPassword.Value), "'", "''") & "'", Con)
                    Session("UserId") = Tbluser1.UserID
                    Session("Executiveid") = Tbluser1.ExecutiveID

                    If IsVms Then
                        ' UserName was lower-cased when stored, and DistAbbr is lower-cased here,
                        ' so the suffix check ignores case. For example, with DistAbbr "ABC",
                        ' "john@abc" passes and is logged, while "john@xyz" gets the message page.
                        If Not Session("UserName").ToString.EndsWith("@" & Session.Item("DistAbbr").ToLower) Then
                            Page.ClientScript.RegisterStartupScript(Me.GetType(), "redir", "<script>window.open('../Distributorpages/Message.aspx','main');</script>")
                            Exit Sub
                        Else
                            UpdateExecutiveLog()
                        End If

                    ElseIf Session("UserName").ToString.Contains("@") Then
                        Page.ClientScript.RegisterStartupScript(Me.GetType(), "redir", "<script>window.open('../Distributorpages/Message.aspx','main');</script>")
                        Exit Sub

                    End If

                    ' Date.Now makes the report URL differ on every login. It is inserted without
                    ' encoding.
                    Page.ClientScript.RegisterStartupScript(Me.GetType(), "redir", "<script>window.open('ExecutiveReport.aspx?t=" & Date.Now & "','main');</script>")
                    ' Executive logins do not set UniversalCustomerCode here, so LoginProcess
                    ' branches on whatever code the session already holds.
                    LoginProcess()
            End Select

            ' Both login types end by storing the lower-cased name and re-copying distributor
            ' values from the query string.
            Session("UserName") = txtUserName.Value.ToLower

            If Request.QueryString("DistCode") <> "" Then
                Session.Item("DistCode") = Request.QueryString("DistCode")
                Session.Item("DistAbbr") = Request.QueryString("DistAbbr")
            End If

            ' Resets the inputs to fixed placeholder text. It is reached only on success, because
            ' a failure jumps to a Catch first.
            Clear()
        Catch ex As PNetRegisterNotFoundException
            PNetRegisterError = ex
            txtUserName.Value = "User Not Found"
            txtPassword.Value = ""
        Catch ex As ExecutiveRegisterNotFoundException
            ExecutiveRegisterError = ex
            txtUserName.Value = "User Not Found"
            txtPassword.Value = ""

        Catch ex As Exception
            txtUserName.Value = "Login Failed:" + ex.Message
        Finally
            If Not Con Is Nothing Then
                Con.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Returns an empty string for Nothing. HttpUtility.UrlEncode leaves the apostrophe as it is,
    ''' so it is replaced by hand. For example, "A'B C" becomes "A%27B+C", which cannot end the
    ''' surrounding quoted script string.
    ''' </summary>
    Private Shared Function ScriptUrlValue(ByVal value As String) As String
        If value Is Nothing Then
            Return String.Empty
        End If
        Return System.Web.HttpUtility.UrlEncode(value).Replace("'", "%27")
    End Function

    ''' <summary>
    ''' Placeholder values written back into the login boxes after a successful login.
    ''' </summary>
    Private Sub Clear()
        txtUserName.Value = "username"

        txtPassword.Value = "test"
    End Sub

    Private Sub LoginProcess()

        ' Swaps the login form for the result panel and gives the result row the login row's
        ' height, so the layout does not jump.
        Me.rowLogin.Visible = False
        Me.rowResult.Visible = True
        Me.rowResult.Height = rowLogin.Height
        Me.trLogin.Height = 232

        Me.lblResult.Text = Session.Item("UserName").ToString.ToUpper

        ' The menu is chosen by the first letter of the customer code. R and W codes keep most
        ' rows, and any other value leaves only the report row among the ones touched here.
        If Mid(Session.Item("UniversalCustomerCode"), 1, 1) = "R" Then 'Record on R is Retailer

            hlinkWishList.NavigateUrl = "../aspxpages/WishListSent.aspx"
            hlinkOrderCopies.NavigateUrl = "../aspxpages/RetailerOrderCopies.aspx"

            rowPendingApproval.Visible = False
            rowPendingRequest.Visible = False
            rowApprovedExecutives.Visible = False
            rowReport.Visible = False

        ElseIf Mid(Session.Item("UniversalCustomerCode"), 1, 1) = "W" Then

            ' For W codes outside a distributor context, the wish-list and order-copy links point
            ' to the wholesaler pages. Rows that only make sense for ordering customers are
            ' hidden.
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

                ' The pending count is the number of rows in the first table that GetExecutives
                ' returns for this customer code, shown as "PendingApproval (n)".
                hlinkPendingApproval.Text = "PendingApproval (" & ExecutiveDistributorLink.GetExecutives(Con, Session.Item("UniversalCustomerCode")).Tables(0).Rows.Count & ")"
            Else
                ' Inside a distributor context both approval rows are forced visible, even though
                ' Page_Load hid them earlier in the same request.
                rowPendingApproval.Visible = True
                rowApprovedExecutives.Visible = True

                hlinkPendingApproval.Text = "PendingApproval (" & ExecutiveDistributorLink.GetExecutives(Con, Session.Item("UniversalCustomerCode")).Tables(0).Rows.Count & ")"
            End If

        Else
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
            ' Explicitly shown here, because the R and W branches hide it.
            rowReport.Visible = True

        End If

    End Sub

    ''' <summary>
    ''' Records one executive login for the current distributor, with the date, time and client
    ''' address.
    ''' </summary>
    Private Sub UpdateExecutiveLog()
        ' A local connection shadows the page field, so the caller's open connection is left
        ' untouched and is still usable afterwards.
        Dim Con As System.Data.Common.DbConnection = Nothing
        Dim ExcLog As ExecutiveLog
        Dim IPAdd As String

        Try


            Con = Helper.GetConnection()

            Con.ConnectionString = _
                System.Configuration.ConfigurationManager.AppSettings.Get("ConnectionString4SS")
            Con.Open()
            ' The forwarded-for header is preferred. A missing header compares equal to
            ' String.Empty in VB, so REMOTE_ADDR is used instead.
            IPAdd = Request.ServerVariables("HTTP_X_FORWARDED_FOR")
            If IPAdd = String.Empty Then
                IPAdd = Request.ServerVariables("REMOTE_ADDR")
            End If


            ExcLog = New ExecutiveLog(Con)
            ExcLog.DistributorCode = Session.Item("DistCode")
            ExcLog.ExecutiveID = Session.Item("Executiveid")
            ExcLog.LogDate = Helper.GetDateOnly
            ExcLog.LogTime = Helper.GetDateTime
            ExcLog.IPAddress = IPAdd
            ' DistributorCode and ExecutiveID come from session values that btnLogin_ServerClick
            ' sets before calling this method.
            ExcLog.Update()

        Catch Ex As Exception
            ' Any failure goes back to btnLogin_ServerClick, whose generic Catch shows it as
            ' "Login Failed:" and skips the report redirect.
            Throw Ex
        Finally
            If Not Con Is Nothing Then
                Con.Close()
            End If
        End Try

    End Sub
End Class
