Imports System.Data.Common
Imports Fennoren
Imports System.Configuration
Imports Fennoren.PNet.Data4Sql
Imports Fennoren.PNet

Partial Class Login4StockNSales
    Inherits System.Web.UI.Page
    ''' <summary>
    ''' Shared by btnOK_Click for every register lookup; its Finally block closes it on every path,
    ''' including after Server.Transfer.
    ''' </summary>
    Dim Con As DbConnection
    Dim Trans As DbTransaction
    Dim PNetUser As PNetRegister
    Dim ExecUser As ExecutiveRegister
    Dim PNetMber As PNetMember
    ''' <summary>
    ''' Login type from ddlOptType: 0 checks PNetRegister, 1 checks ExecutiveRegister, and any other
    ''' number skips both lookups but still transfers.
    ''' </summary>
    Dim opt As Integer
    ''' <summary>
    ''' Set only in Page_Load when both distributor options are non-empty. Page_Load runs before the
    ''' click handler on a postback, so btnOK_Click sees the value for the current request.
    ''' </summary>
    Dim IsWholeSalersExecutive As Boolean
    Dim DistCode As String, DistAbbr As String
    ''' <summary>
    ''' Progress marker added to "Login Failed" messages, so the stage reached before an exception
    ''' can be read off the page.
    ''' </summary>
    Dim ErrorCheck As String = "0"
    Dim EncryptedPasswordEndsWithQuote As String
    Dim ShwHomePage As String
    Dim HomePage As String
    ''' <summary>
    ''' Reads the distributor and home-page options from the wholesaler database named by
    ''' Session("ConnectionKey") and hands them to the client through hidden fields. Failures are
    ''' not rethrown; they only set hdnMessage.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        Dim wsCon As DbConnection = Nothing
        Try

            ErrorCheck = "1"
            wsCon = Helper.GetWSalConnection(Session("ConnectionKey"))
            ErrorCheck = "2"
            wsCon.Open()
            ErrorCheck = "3"
            ' Both codes must be non-empty for the site to count as a wholesaler's executive
            ' login. If either is empty, the session keeps any earlier DistCode and DistAbbr.
            DistCode = Helper.GetOptionParamValue("PnetDistCode", wsCon, Nothing)
            DistAbbr = Helper.GetOptionParamValue("PnetDistAbbr", wsCon, Nothing)
            ErrorCheck = "3.5"
            ShwHomePage = Helper.GetOptionParamValue("ShowHomePageURL", wsCon, Nothing)
            HomePage = Helper.GetOptionParamValue("HomePageURL", wsCon, Nothing)
            ' Closed here once the options are read; the Finally block closes it when an exception
            ' skips this line.
            wsCon.Close()
            hdnIndexName.Value = Session("ConnectionKey")
            ErrorCheck = "4"
            If DistCode <> "" And DistAbbr <> "" Then
                ErrorCheck = "0.1"
                Session("DistCode") = DistCode
                Session("DistAbbr") = DistAbbr
                hdnDistributorCode.Value = Session("DistCode")
                IsWholeSalersExecutive = True
                ErrorCheck = "4.5"
            End If
            hdnShowHomePageURL.Value = ShwHomePage
            hdnHomePageURL.Value = HomePage
            ' The first dot-separated label of the key picks the image folder. For example, key
            ' "abc.def" gives <scheme>://abc.def/StockAndSales/IndexPages/abc/images/bgSnsOk.png.
            btnOK.ImageUrl = Request.Url.Scheme & "://" & Session("ConnectionKey") & "/StockAndSales/IndexPages/" & Session("ConnectionKey").ToString.Split("."c)(0) & "/images/bgSnsOk.png"

        Catch ex As Exception
            hdnMessage.Value = "Login Failed:" & Helper.FormatErrorMessage(ex, ErrorMsgFormat.Html) & "ErrorCheck : " & ErrorCheck
        Finally
            If Not wsCon Is Nothing Then wsCon.Close()
        End Try


    End Sub
    ''' <summary>
    ''' Checks the entered credentials against the stock-and-sales database and fills session with
    ''' the user's identity and location codes, then Server.Transfers to Index_StockNSales.aspx.
    ''' Each refusal or error only sets hdnMessage and leaves the user on this page.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles btnOK.Click
        Try
            ErrorCheck = "2"
            Con = Helper.GetConnection()
            Con.ConnectionString = ConfigurationManager.AppSettings("ConnectionString4SS")
            Con.Open()
            ErrorCheck = "3"
            ' A non-numeric value makes CInt throw, which the general Catch reports as "Login
            ' Failed".
            opt = CInt(ddlOptType.SelectedValue)
            Session("Type") = opt
            Session("UserName") = txtUserName.Text.ToLower

            EncryptedPasswordEndsWithQuote = Helper.Encrypt(txtPassword.Text).EndsWith("'")

            If opt = 0 Then
                If EncryptedPasswordEndsWithQuote Then
                    ' The constructor takes a filter text. Doubling single quotes keeps the name
                    ' and encrypted password inside their literals. A not-found or multiple-match
                    ' result raises the exceptions mapped below to "Invalid UserName or password"
                    ' and "Duplicate UserName".
                    PNetUser = New PNetRegister("UserName='" & txtUserName.Text.Replace("'", "''") & "' AND Password='" & Helper.Encrypt(txtPassword.Text).Replace("'", "''") & "'", Con)
                Else
                    PNetUser = New PNetRegister("UserName='" & txtUserName.Text.Replace("'", "''") & "' AND Password='" & Helper.Encrypt(txtPassword.Text).Replace("'", "''") & "'", Con)
                End If

                Session("UniversalCustomerCode") = PNetUser.UniversalCustomerCode

                ErrorCheck = "4"
                ' When the site has a distributor code, the member's customer code must match it,
                ' ignoring case and outer spaces. With no distributor code, customer code w0016 is
                ' refused. Convert.ToString turns a missing session entry into "".
                If Session("UniversalCustomerCode").ToString().Trim().ToLower() <> Convert.ToString(Session("DistCode")).Trim().ToLower() And Session("DistCode") <> "" Then
                    hdnMessage.Value = "Access Denied !...."
                    Exit Sub
                ElseIf Session("DistCode") = "" And Session("UniversalCustomerCode").ToString.ToLower = "w0016" Then
                    hdnMessage.Value = "Access Denied !...."
                    Exit Sub
                End If

                ErrorCheck = "5"
                ' ChiefExecutiveName is stored as the session Executiveid and also sent to the
                ' client in hdnDistributorCode.
                Session("Executiveid") = PNetUser.ChiefExecutiveName
                hdnDistributorCode.Value = PNetUser.ChiefExecutiveName

                ' The member record keyed by the customer code stored above supplies the area,
                ' city, district and state codes kept in session.
                PNetMber = New PNetMember("UserCode= '" & Session("UniversalCustomerCode") & " ' ", Con)

                Session("AreaCode") = PNetMber.AreaCode
                Session("CityCode") = PNetMber.CityCode
                Session("DistrictCode") = PNetMber.DistrictCode
                Session("StateCode") = PNetMber.StateCode
                Session("UserName") = txtUserName.Text.ToLower
                ErrorCheck = "6"
            Else
                If opt = 1 Then
                    If EncryptedPasswordEndsWithQuote Then
                        ' The first lookup checks the credentials; its not-found and overflow
                        ' exceptions reach the outer handlers. The second lookup, by user id only,
                        ' checks IsActive, treating NULL as active. It turns its failures into
                        ' ApplicationExceptions whose text the general Catch inspects.
                        ExecUser = New ExecutiveRegister("UserId='" & txtUserName.Text.Replace("'", "''") & "' AND Password='" & Helper.Encrypt(txtPassword.Text).Replace("'", "''") & "'", Con)
                        Try
                            ExecUser = New ExecutiveRegister("UserId='" & txtUserName.Text.Replace("'", "''") & "' AND ISNULL(IsActive,1) = 1", Con)
                        Catch nfex As ExecutiveRegisterNotFoundException
                            Throw New ApplicationException("InActive User")
                        Catch oex As ExecutiveRegisterOverflowException
                            Throw New ApplicationException("Duplicate UserName Exist! Please Check")
                        End Try
                    Else
                        ExecUser = New ExecutiveRegister("UserId='" & txtUserName.Text.Replace("'", "''") & "' AND Password='" & Helper.Encrypt(txtPassword.Text).Replace("'", "''") & "'", Con)
                        Try
                            ExecUser = New ExecutiveRegister("UserId='" & txtUserName.Text.Replace("'", "''") & "' AND ISNULL(IsActive,1) = 1", Con)
                        Catch nfex As ExecutiveRegisterNotFoundException
                            Throw New ApplicationException("InActive User")
                        Catch oex As ExecutiveRegisterOverflowException
                            Throw New ApplicationException("Duplicate UserName Exist! Please Check")
                        End Try
                    End If

                    ' Both ids come from the second, active-status lookup, which replaced the
                    ' credential record.
                    Session("UserId") = ExecUser.UserID
                    Session("Executiveid") = ExecUser.ExecutiveID
                    Session("UniversalCustomerCode") = ""
                    ' An executive of a wholesaler must have a user name ending in "@" plus the
                    ' lowercased abbreviation. For example, abbreviation "ABC" needs a name such
                    ' as "rep@abc". Session("UserName") is already lowercase.
                    If IsWholeSalersExecutive Then
                        If Not Session("UserName").ToString.EndsWith("@" & Session("DistAbbr").ToLower) Then
                            hdnMessage.Value = "Access Denied !...."
                            Exit Sub
                        End If


                        ErrorCheck = "8"
                        ' Any logging failure is rethrown from UpdateExecutiveLog, so it stops the
                        ' transfer and shows "Login Failed" with ErrorCheck "8" or "9".
                        UpdateExecutiveLog()
                    Else

                    End If
                    ErrorCheck = "11"
                End If
                ErrorCheck = "12"
            End If
            Session("UserName") = txtUserName.Text.ToLower
            ErrorCheck = "13"
            Clear()
            ErrorCheck = "14"
            ' Server.Transfer ends the request by raising ThreadAbortException. The When filter on
            ' the general Catch lets it pass unreported, so "15" is never set.
            Server.Transfer("./Index_StockNSales.aspx")
            ErrorCheck = "15"
        Catch penfex As PNetRegisterNotFoundException
            hdnMessage.Value = "Invalid UserName or password"
            txtPassword.Text = ""
            txtPassword.Focus()

        Catch peex As PNetRegisterOverflowException
            hdnMessage.Value = "Duplicate UserName Exist! Please Check"
            txtPassword.Text = ""
            txtPassword.Focus()
        Catch enfex As ExecutiveRegisterNotFoundException
            hdnMessage.Value = "Invalid UserName or password"
            txtPassword.Text = ""
            txtPassword.Focus()
        Catch eoex As ExecutiveRegisterOverflowException
            hdnMessage.Value = "Duplicate UserName Exist! Please Check"
            txtPassword.Text = ""
            txtPassword.Focus()
        Catch ex As Exception When Not TypeOf ex Is System.Threading.ThreadAbortException
            ' The inactive-user ApplicationException is recognised by its message text, not its
            ' type.
            If ex.Message.Contains("InActive User") Then
                hdnMessage.Value = "In Active User"
            Else
                hdnMessage.Value = "Login Failed:" & Helper.FormatErrorMessage(ex, ErrorMsgFormat.Html) & "ErrorCheck : " & ErrorCheck
            End If

        Finally
            If Not Con Is Nothing Then Con.Close()
        End Try
    End Sub
    Private Sub Clear()
        txtUserName.Text = "username"
        txtPassword.Text = "test"
    End Sub
    ''' <summary>
    ''' Writes one ExecutiveLog row on its own connection. It uses the distributor code and
    ''' executive id that btnOK_Click put in session. CInt throws if Executiveid is not numeric, and
    ''' that error is passed back to the caller.
    ''' </summary>
    Private Sub UpdateExecutiveLog()
        Dim wCon As DbConnection = Nothing
        Try
            wCon = Helper.GetConnection
            wCon.ConnectionString = ConfigurationManager.AppSettings("ConnectionString4SS")
            wCon.Open()
            ErrorCheck = "9"

            ' Without the forwarded header, ServerVariables gives Nothing. VB treats Nothing =
            ' String.Empty as True, so REMOTE_ADDR is used instead.
            Dim sFor_IP As String = Request.ServerVariables("HTTP_X_FORWARDED_FOR")
            If sFor_IP = String.Empty Then sFor_IP = Request.ServerVariables("REMOTE_ADDR")
            Dim PNetExecLog As New ExecutiveLog(wCon)
            With PNetExecLog
                .DistributorCode = Session("DistCode")
                .ExecutiveID = CInt(Session("Executiveid"))
                .LogDate = Helper.GetDateOnly
                .LogTime = Helper.GetDateTime
                .IPAddress = sFor_IP
                .Update()
            End With
            ErrorCheck = "10"
        Catch ex As Exception
            Throw ex
        Finally
            If Not wCon Is Nothing Then wCon.Close()
        End Try

    End Sub


End Class
