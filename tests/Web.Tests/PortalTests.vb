Imports System.Linq
Imports System.Net
Imports System.Text.RegularExpressions
Imports Xunit

' The PharmaNet portal pages through xsp4, each visited as a
' browser does (GET, then the form posted back with its view state). Seeded by db/pnet-portal.sql:
' member demo/demo (W0001, the distributor of db/distributor.sql, abbreviation DEMO) and admin
' admin/admin. Passwords written to the database directly are as 013 Helper.Encrypt stores them.
Public Class PortalTests

    ' Helper.Encrypt("pw1")
    Private Const Pw1Stored As String = "rt5"
    ' web.config QAPassword
    Private Const QaPassword As String = "YOUR_QA_PASSWORD"

    ''' <summary>
    ''' Loads the page first so the session holds its view state, then posts the login form back to
    ''' it. ddlOptType "0" is the member login, while ExecutiveLoginIsLoggedWithItsPopUpMessage
    ''' posts "1". Callers go on in the returned session and read w.Html of the page the login lands
    ''' on.
    ''' </summary>
    Private Shared Function MemberLogin(path As String, user As String, password As String) As WebSession
        Dim w As New WebSession
        w.Get(path)
        w.Post("txtUserName", user, "txtPassword", password, "ddlOptType", "0", "btnLogin", "Login")
        Return w
    End Function

    ''' <summary>
    ''' The admin login form is posted back from the sign-out page. Unlike the member form, it has
    ''' no ddlOptType field.
    ''' </summary>
    Private Shared Function AdminLogin() As WebSession
        Dim w As New WebSession
        w.Get("adminpages/SignOut.aspx")
        w.Post("txtUserName", "admin", "txtPassword", "admin", "btnLogin", "Login")
        Return w
    End Function

    ''' <summary>Pages a grid of the last page forward until text shows; False when no page has it.</summary>
    Private Shared Function FindOnGridPages(w As WebSession, grid As String, text As String) As Boolean
        ' Starts at 1 because the caller's current page is taken as the grid's first page. Each
        ' round checks the page shown, then looks in the pager for the "Page$n" argument of the
        ' next page. For text on page 3: page 1 misses, "Page$2" is posted; page 2 misses,
        ' "Page$3" is posted; page 3 matches and gives True.
        Dim page = 1
        Do
            If w.Html.Contains(text) Then Return True
            page += 1
            If Not w.Html.Contains("Page$" & page) Then Return False
            ' Posts the grid's name and page argument the way the pager link's __doPostBack does.
            w.Post("__EVENTTARGET", grid, "__EVENTARGUMENT", "Page$" & page)
        Loop
    End Function

    ' A member of the network with its own login, written as an approved member is.
    Private Shared Function NewMember(code As String) As String
        ' Writes an active PNetRegister row with the stored form of "pw1", so the member can log
        ' in with "pw1". @p2 fills both ApplicationDate and PlanStartDate. MemberUpdatesTheProfile
        ' and RegistrationByNameOpensForTheAdminOnly look for the subscriber name 'Old Name'.
        Dim user = PortalDb.NewName("m")
        PortalDb.Exec("INSERT INTO PNetRegister (UserName, Password, ApplicationDate, SubscriberName, ChiefExecutiveName, MobileNo, Address1, Area, City, District, Pincode, State, StdCode, PhoneNo, EmailId, Software, CustomerType, PlanType, PlanPeriod, PlanStartDate, UniversalCustomerCode, SoftwareVersion, Package, NoOfSystems, InternetConnection, OperatingSystem, Antivirus, IsActive) " &
                      "VALUES (@p0, @p1, @p2, 'Old Name', 'Chief', '9000000001', 'Street', 1, 1, 1, 600001, 'TN', '044', '2222', @p3, 1, 1, 1, 12, @p2, @p4, 1, 1, 1, 1, 1, 1, 1)",
                      user, Pw1Stored, Date.Today, user & "@mailhost.example", code)
        ' The PNetMembers row takes the caller's code, which makes that code a member's code, as
        ' ApplicationOfAMembersCodeIsNotApproved needs.
        PortalDb.Exec("INSERT INTO PNetMembers (UserCode, UserName, AreaCode, CityCode, DistrictCode, StateCode, CustomerType) VALUES (@p0, 'Old Name', 1, 1, 1, 'TN', '1')", code)
        Return user
    End Function

    ' The site starts at the member index; the member logs in to the portal menu and signs out.
    <Fact>
    Public Sub MemberLogsInFromTheStartAndSignsOut()
        Dim w As New WebSession
        ' The start page must end on the member index, which is where the login form below is
        ' posted.
        w.Get("Start.aspx")
        Assert.EndsWith("/aspxpages/IndexNew.aspx", w.Url)
        w.Post("txtUserName", "demo", "txtPassword", "demo", "ddlOptType", "0", "btnLogin", "Login")
        ' For demo the label shows the distributor abbreviation, not the user name.
        Assert.Equal("DEMO", PortalDb.LabelText(w.Html, "lblResult"))
        Assert.Contains("PendingApproval (", w.Html)        ' the wholesaler's menu
        Assert.Contains("../htmlpages/WelcomeUser.htm?t1=", w.Html)
        w.Get("aspxpages/Register.aspx?Mode4Register=ViewProfile")
        Assert.Equal("demo", PortalDb.FieldValue(w.Html, "txtUserName"))
        ' After sign-out the same profile URL must send the visitor to the login request page,
        ' proving the session lost its login.
        w.Get("aspxpages/SignOut.aspx")
        w.Get("aspxpages/Register.aspx?Mode4Register=ViewProfile")
        Assert.EndsWith("/htmlpages/LoginRequest.htm", w.Url)
    End Sub

    ' The left-hand index logs a member in the same way, with a retailer's menu for an R code.
    <Fact>
    Public Sub RetailerLogsInOnTheLeftIndex()
        ' NewName("R") upper-cased gives a code starting with R, which makes the member a
        ' retailer.
        Dim code = PortalDb.NewName("R").ToUpperInvariant()
        Dim user = NewMember(code)
        Dim w As New WebSession
        w.Get("aspxpages/IndexLeft.aspx")
        ' This index raises the login through __EVENTTARGET, as a script postback does, instead of
        ' posting a button field.
        w.Post("txtUserName", user, "txtPassword", "pw1", "ddlOptType", "0", "__EVENTTARGET", "btnLogin")
        ' Here the label shows the upper-cased user name; the demo member in
        ' MemberLogsInFromTheStartAndSignsOut sees its abbreviation instead.
        Assert.Equal(user.ToUpperInvariant(), PortalDb.LabelText(w.Html, "lblResult"))
        Assert.Contains("../aspxpages/WishListSent.aspx", w.Html)
        ' The wholesaler's pending approval row must be absent from a retailer's menu.
        Assert.DoesNotContain("id=""rowPendingApproval""", w.Html)
    End Sub

    ' On a distributor's own site the member is welcomed with that distributor's code.
    <Fact>
    Public Sub DistributorsMemberIsWelcomedOnItsSite()
        ' The distributor's code and abbreviation ride on the index URL and must survive the
        ' login.
        Dim w = MemberLogin("aspxpages/IndexNew.aspx?DistCode=W0001&DistAbbr=DEMO", "demo", "demo")
        Assert.Contains("WelcomeUser.aspx?t1=' + document.getElementById('HiddenField1').value + '&DistCode=W0001&DistAbbr=DEMO'", w.Html)
        w.Get("aspxpages/WelcomeUser.aspx?t1=DEMO&DistCode=W0001&DistAbbr=DEMO")
        ' The welcome page joins code and abbreviation with "|".
        Assert.Equal("W0001|DEMO", PortalDb.FieldValue(w.Html, "hdnDistributor"))
    End Sub

    ' Another distributor's site turns the member away.
    <Fact>
    Public Sub MemberOfAnotherDistributorIsTurnedAway()
        ' W0999 is not demo's distributor.
        Dim w = MemberLogin("aspxpages/IndexNew.aspx?DistCode=W0999&DistAbbr=OTHER", "demo", "demo")
        Assert.Contains("window.open('../Distributorpages/Message.aspx','main')", w.Html)
        ' An empty label means no welcome was given.
        Assert.Equal("", PortalDb.LabelText(w.Html, "lblResult"))
    End Sub

    ' The distributor logs in to stock and sales as its own member and gets the index frames.
    <Fact>
    Public Sub DistributorOpensTheStockAndSalesIndex()
        Dim w As New WebSession
        w.Get("DistributorPages/Login4StockNSales.aspx")
        ' The login page fills the distributor code before anyone logs in.
        Assert.Equal("W0001", PortalDb.FieldValue(w.Html, "hdnDistributorCode"))
        ' btnOK is an image button, so its click arrives as .x/.y coordinates.
        w.Post("txtUserName", "demo", "txtPassword", "demo", "ddlOptType", "0", "btnOK.x", "4", "btnOK.y", "4")
        ' hdnValues holds login type, distributor code, abbreviation and user. The 0 here is the
        ' member type; the executive login in ExecutiveLoginIsLoggedWithItsPopUpMessage shows 1.
        Assert.Equal("0|W0001|DEMO|DEMO", PortalDb.FieldValue(w.Html, "hdnValues"))
        ' The later index pages must read the same values back from the session.
        w.Get("DistributorPages/SelectNewIndex.aspx")
        Assert.Equal("0|W0001|DEMO|DEMO", PortalDb.FieldValue(w.Html, "hdnValues"))
        w.Get("DistributorPages/IndexLeftNewN.aspx")
        Assert.Contains("PendingApproval (", w.Html)
        w.Get("DistributorPages/DefaultIndex.aspx")
        Assert.Contains("window.open('../IndexPages/127/Index.htm?q=2', '_parent')", w.Html)
    End Sub

    ' An executive of the distributor (user@abbr) logs in: the login is logged and the active
    ' pop-up message of the executive's division is shown.
    <Fact>
    Public Sub ExecutiveLoginIsLoggedWithItsPopUpMessage()
        ' The part after "@" is the distributor abbreviation.
        Dim user = PortalDb.NewName("x") & "@demo"
        Dim id = PortalDb.NewExecutive(user, True)
        Dim division = PortalDb.NewName("D")
        Dim text = "Meeting " & division
        ' The approved link ties the executive to W0001 in the new division, which is what selects
        ' the pop-up message.
        PortalDb.Exec("INSERT INTO ExecutiveDistributorLinkApproved (ExecutiveID, DistributorCode, IsApproved, DivisionCode) VALUES (@p0, 'W0001', 1, @p1)", id, division)
        ' The pop-up message is written in the PNetDistributor database under the same division
        ' code.
        PortalDb.ExecIn("PNetDistributor", "INSERT INTO PopUpMessage (DivisionCode, Subject, Message, IsActive) VALUES (@p0, 'Note', @p1, 1)", division, text)
        Dim w As New WebSession
        w.Get("DistributorPages/Login4StockNSales.aspx")
        w.Post("txtUserName", user, "txtPassword", "rep", "ddlOptType", "1", "btnOK.x", "4", "btnOK.y", "4")
        Assert.Equal("1|W0001|DEMO|" & user.ToUpperInvariant(), PortalDb.FieldValue(w.Html, "hdnValues"))
        Assert.Equal(text, PortalDb.FieldValue(w.Html, "hdnPopUpMessage"))
        ' Exactly one ExecutiveLog row shows the login was logged once.
        Assert.Equal(1, CInt(PortalDb.Scalar("SELECT COUNT(*) FROM ExecutiveLog WHERE ExecutiveID = @p0 AND DistributorCode = 'W0001'", id)))
    End Sub

    ' A new member registers; the application waits in PNetRegisterTemp and a mail confirms it.
    <Fact>
    Public Sub NewMemberRegisters()
        ' Taken first, so that the mail sent during the post can be looked up by address
        ' afterwards.
        Dim sink = SmtpSink.Instance
        Dim user = PortalDb.NewName("r")
        Dim mail = user & "@mailhost.example"
        Dim w As New WebSession
        w.Get("aspxpages/Register.aspx")
        ' ddlPlanType "2" with a period of 6 and a start date given day/month/year.
        w.Post("txtUserName", user, "txtPassword", "pw1", "txtSubName", "New Chemists", "txtChiefName", "N. Chem",
               "txtMobNo", "9876543210", "txtAdd1", "2 Market St", "txtPincode", "600002", "txtSTD", "044",
               "txtPhoneNo", "24242424", "txtEmail", mail, "ddlArea", "1", "ddlCity", "1", "ddlDist", "1",
               "ddlState", "TN", "ddlSoftware", "1", "ddlCusType", "1", "ddlPlanType", "2", "txtPlanPeriod", "6",
               "txtPlanSDate", "15/01/2027", "ddlSoftVer", "1", "ddlPackage", "1", "txtNoOfSystems", "2",
               "ddlInternetConxn", "1", "ddlOS", "1", "ddlAntivirus", "1", "btnSubmit", "Submit")
        ' The confirmation page carries the new user name.
        Assert.EndsWith("/htmlpages/mailcontent.htm?nam=" & user, w.Url)
        ' The password is stored in the same form as Pw1Stored, not as typed.
        Assert.Equal(Pw1Stored, PortalDb.Scalar("SELECT Password FROM PNetRegisterTemp WHERE UserName = @p0", user))
        ' The end date is the start plus the 6 months of the plan period: 15 January gives 15
        ' July.
        Assert.Equal(New Date(2027, 7, 15), CDate(PortalDb.Scalar("SELECT PlanEndDate FROM PNetRegisterTemp WHERE UserName = @p0", user)))
        Dim msg = sink.MessageTo(mail)
        Assert.NotNull(msg)
        Assert.Contains("Subject: Fennoren-PharmaNetwork Registration", msg.Data)
    End Sub

    ' A logged-in member changes the profile; PNetRegister keeps the change.
    <Fact>
    Public Sub MemberUpdatesTheProfile()
        Dim code = PortalDb.NewName("R").ToUpperInvariant()
        Dim user = NewMember(code)
        Dim w = MemberLogin("aspxpages/IndexNew.aspx", user, "pw1")
        ' The profile is loaded first so the update posts back with this page's view state.
        w.Get("aspxpages/Register.aspx?Mode4Register=ViewProfile")
        Assert.Equal("Old Name", PortalDb.FieldValue(w.Html, "txtSubName"))
        w.Post("txtSubName", "New Name", "txtChiefName", "Chief", "txtMobNo", "9111111111", "txtAdd1", "Street",
               "txtPincode", "600001", "txtSTD", "044", "txtPhoneNo", "2222", "txtEmail", user & "@mailhost.example",
               "txtNoOfSystems", "1", "btnSubmit", "Submit")
        ' Success is judged both by the label and by the rows read below.
        Assert.Equal("Updated Successfully", PortalDb.LabelText(w.Html, "lblResult"))
        Assert.Equal("New Name", PortalDb.Scalar("SELECT SubscriberName FROM PNetRegister WHERE UserName = @p0", user))
        Assert.Equal("9111111111", PortalDb.Scalar("SELECT MobileNo FROM PNetRegister WHERE UserName = @p0", user))
    End Sub

    ' The admin approves a pending application: it becomes a member, the approval is mailed and
    ' the member list shows it.
    <Fact>
    Public Sub AdminApprovesAPendingMember()
        Dim sink = SmtpSink.Instance
        Dim user = PortalDb.NewName("a")
        ' The upper-cased user name serves as the application's UniversalCustomerCode.
        Dim code = user.ToUpperInvariant()
        Dim mail = user & "@mailhost.example"
        ' A pending application is written straight into PNetRegisterTemp; @p2 fills the
        ' application, start and end dates.
        PortalDb.Exec("INSERT INTO PNetRegisterTemp (UserName, Password, ApplicationDate, SubscriberName, EmailId, Area, City, District, State, Software, CustomerType, PlanType, PlanPeriod, PlanStartDate, PlanEndDate, UniversalCustomerCode, SoftwareVersion, Package, NoOfSystems, InternetConnection, OperatingSystem, Antivirus) " &
                      "VALUES (@p0, @p1, @p2, 'Pending Pharmacy', @p3, 1, 1, 1, 'TN', 1, 1, 3, 12, @p2, @p2, @p4, 1, 1, 1, 1, 2, 1)",
                      user, Pw1Stored, Date.Today, mail, code)
        Dim w = AdminLogin()
        w.Get("adminpages/MembershipApproval.aspx")
        ' Each row's approve link calls Check with the user name between HTML-encoded quotes
        ' (&#39;).
        Assert.True(FindOnGridPages(w, "GrdMembers", "Check(&#39;" & user & "&#39;)"))
        ' Captures the __doPostBack target that follows this user's Check call, which is the
        ' control name of the row's approve link.
        Dim approve = Regex.Match(w.Html, "Check\(&#39;" & user & "&#39;\);"" href=""javascript:__doPostBack\(&#39;([^&]+)&#39;").Groups(1).Value
        ' Posting that target with an empty argument raises the link's click.
        w.Post("__EVENTTARGET", approve, "__EVENTARGUMENT", "")
        Assert.Contains(user & " has been Approved Successfully", w.Html)
        ' Approval moves the application: it leaves PNetRegisterTemp and appears in PNetRegister,
        ' active and approved by ADMIN.
        Assert.Equal(0, CInt(PortalDb.Scalar("SELECT COUNT(*) FROM PNetRegisterTemp WHERE UserName = @p0", user)))
        Assert.Equal("ADMIN", PortalDb.Scalar("SELECT ApprovedBy FROM PNetRegister WHERE UserName = @p0 AND UniversalCustomerCode = @p1 AND IsActive = 1", user, code))
        ' PNetMembers keeps the subscriber name in its UserName column.
        Assert.Equal("Pending Pharmacy", PortalDb.Scalar("SELECT UserName FROM PNetMembers WHERE UserCode = @p0", code))
        ' The approval mail carries the new customer code.
        Assert.Contains("Customer code:" & code, sink.MessageTo(mail).Data)
        w.Get("adminpages/ViewMembers.aspx")
        ' The member list may be paged, so the user's cell is searched through every page.
        Assert.True(FindOnGridPages(w, "GrdMembers", "<td>" & user & "</td>"))
    End Sub

    ' A member's registration (AName) and a pending one (UName) open by name for the admin only.
    <Fact>
    Public Sub RegistrationByNameOpensForTheAdminOnly()
        Dim member = NewMember(PortalDb.NewName("c").ToUpperInvariant())
        Dim pending = PortalDb.NewName("p")
        PortalDb.Exec("INSERT INTO PNetRegisterTemp (UserName, Password, ApplicationDate, SubscriberName, PlanType, OperatingSystem, CustomerType) VALUES (@p0, @p1, @p2, 'Pending Name', 1, 1, 1)",
                      pending, Pw1Stored, Date.Today)
        Dim visitor As New WebSession
        ' An anonymous session must not see a registration opened by name.
        Assert.DoesNotContain("Old Name", visitor.Get("aspxpages/Register.aspx?AName=" & member))
        Assert.DoesNotContain("Pending Name", visitor.Get("aspxpages/Register.aspx?UName=" & pending))
        Dim w = AdminLogin()
        Assert.Contains("Old Name", w.Get("aspxpages/Register.aspx?AName=" & member))
        Assert.Contains("Pending Name", w.Get("aspxpages/Register.aspx?UName=" & pending))
    End Sub

    ' The admin deletes a pending application instead; no member is made.
    <Fact>
    Public Sub AdminDeletesAPendingApplication()
        Dim user = PortalDb.NewName("d")
        PortalDb.Exec("INSERT INTO PNetRegisterTemp (UserName, Password, ApplicationDate, SubscriberName, PlanType, OperatingSystem, CustomerType) VALUES (@p0, @p1, @p2, 'To Delete', 1, 1, 1)",
                      user, Pw1Stored, Date.Today)
        Dim w = AdminLogin()
        w.Get("adminpages/MembershipApproval.aspx")
        Assert.True(FindOnGridPages(w, "GrdMembers", "Check(&#39;" & user & "&#39;)"))
        ' Collects every row's Check argument on the current grid page, in row order.
        Dim rows = Regex.Matches(w.Html, "Check\(&#39;([^&]+)&#39;\);"" href=")
        ' The row's zero-based position on the page becomes the argument of the grid's Delete
        ' command.
        Dim index = rows.Cast(Of Match)().ToList().FindIndex(Function(m) m.Groups(1).Value = user)
        w.Post("__EVENTTARGET", "GrdMembers", "__EVENTARGUMENT", "Delete$" & index)
        Assert.Equal(0, CInt(PortalDb.Scalar("SELECT COUNT(*) FROM PNetRegisterTemp WHERE UserName = @p0", user)))
        ' Deleting must not create a member.
        Assert.Equal(0, CInt(PortalDb.Scalar("SELECT COUNT(*) FROM PNetRegister WHERE UserName = @p0", user)))
    End Sub

    ' An application with the customer code of a member is not approved.
    <Fact>
    Public Sub ApplicationOfAMembersCodeIsNotApproved()
        Dim code = PortalDb.NewName("c").ToUpperInvariant()
        ' Makes the code taken, so the application below collides with it.
        NewMember(code)
        Dim user = PortalDb.NewName("a")
        PortalDb.Exec("INSERT INTO PNetRegisterTemp (UserName, Password, ApplicationDate, SubscriberName, PlanType, OperatingSystem, CustomerType, UniversalCustomerCode) VALUES (@p0, @p1, @p2, 'Second Shop', 1, 1, 1, @p3)",
                      user, Pw1Stored, Date.Today, code)
        Dim w = AdminLogin()
        w.Get("adminpages/MembershipApproval.aspx")
        Assert.True(FindOnGridPages(w, "GrdMembers", "Check(&#39;" & user & "&#39;)"))
        Dim approve = Regex.Match(w.Html, "Check\(&#39;" & user & "&#39;\);"" href=""javascript:__doPostBack\(&#39;([^&]+)&#39;").Groups(1).Value
        w.Post("__EVENTTARGET", approve, "__EVENTARGUMENT", "")
        ' The approval is refused with this message.
        Assert.Contains("This UniversalCustomerCode allready in PNetMember", w.Html)
        Assert.DoesNotContain(user & " has been Approved Successfully", w.Html)
    End Sub

    ' The admin logs in to the admin menu and adds an admin user, once.
    <Fact>
    Public Sub AdminLogsInAndAddsAUser()
        Dim w = AdminLogin()
        Assert.Contains("PharmaNet administration", w.Html)
        w.Get("adminpages/UserPage.aspx")
        ' The label is "WELCOME", two spaces, then the user, so the refused login in
        ' AdminWithAWrongPasswordIsRefused shows "WELCOME" with nothing after the spaces.
        Assert.Equal("WELCOME  ADMIN", PortalDb.LabelText(w.Html, "lblUser"))
        Dim user = PortalDb.NewName("u")
        w.Get("adminpages/UserAccount.aspx")
        ' txtPass is the repeated password.
        w.Post("txtUserName", user, "txtPassword", "pw1", "txtPass", "pw1", "btnSubmit", "Submit")
        Assert.Equal("User has been Added Successfully", PortalDb.LabelText(w.Html, "lblResult"))
        Assert.Equal(Pw1Stored, PortalDb.Scalar("SELECT Password FROM PNetAdminUsers WHERE UserName = @p0", user))
        ' Adding the same name again with another password must be refused.
        w.Post("txtUserName", user, "txtPassword", "pw2", "txtPass", "pw2", "btnSubmit", "Submit")
        Assert.Equal("User has already Exist", PortalDb.LabelText(w.Html, "lblResult"))
        ' The refused add leaves the first password in place.
        Assert.Equal(Pw1Stored, PortalDb.Scalar("SELECT Password FROM PNetAdminUsers WHERE UserName = @p0", user))
    End Sub

    ' A wrong admin password is refused and the session gets no user.
    <Fact>
    Public Sub AdminWithAWrongPasswordIsRefused()
        Dim w As New WebSession
        w.Get("adminpages/SignOut.aspx")
        w.Post("txtUserName", "admin", "txtPassword", "nimda", "btnLogin", "Login")
        Assert.Equal("Incorrect UserName and Password", PortalDb.LabelText(w.Html, "lblResult"))
        w.Get("adminpages/UserPage.aspx")
        ' No user name follows the welcome, so the failed login left the session without a user.
        Assert.Equal("WELCOME  ", PortalDb.LabelText(w.Html, "lblUser"))
    End Sub

    ' The news is edited and the next visit reads it back from the news file.
    <Fact>
    Public Sub NewsIsEdited()
        Dim w As New WebSession
        w.Get("aspxpages/NewsUpdate.aspx")
        ' Reads the five news texts as shown. The capture stops at the first '<', HtmlDecode
        ' undoes the page's entity encoding, and TrimStart drops the line break the page writes
        ' after the textarea's opening tag.
        Dim before = Enumerable.Range(1, 5).Select(Function(i) WebUtility.HtmlDecode(Regex.Match(w.Html, "<textarea name=""txtNews" & i & """[^>]*>([^<]*)</textarea>").Groups(1).Value.TrimStart(ControlChars.Cr, ControlChars.Lf))).ToArray()
        ' Remembers the flash box so the Finally block can restore it.
        Dim flash = Regex.IsMatch(w.Html, "<input[^>]*id=""chkFlash1""[^>]*checked")
        Dim news = PortalDb.NewName("News ")
        Try
            ' Replaces the first two items and posts the other three back unchanged, with the
            ' flash box checked.
            w.Post("txtNews1", news, "txtNews2", "Second", "txtNews3", before(2), "txtNews4", before(3), "txtNews5", before(4), "chkFlash1", "on", "btnSubmit", "Submit")
            Assert.Equal("News updated successfully.", PortalDb.LabelText(w.Html, "lblResult"))
            w.Get("aspxpages/NewsUpdate.aspx")
            ' \s* allows the line break written after the textarea's opening tag.
            Assert.Matches("<textarea name=""txtNews1""[^>]*>\s*" & news & "</textarea>", w.Html)
            Assert.Matches("<input[^>]*id=""chkFlash1""[^>]*checked", w.Html)
        Finally
            ' The news file is shared with other tests, so this block posts back all five old
            ' texts even when an assertion fails.
            Dim restore As New List(Of String)
            For i = 1 To 5
                restore.AddRange({"txtNews" & i, before(i - 1)})
            Next
            ' The flash box is posted only if it was checked before; leaving a checkbox out of a
            ' post leaves it unchecked.
            If flash Then restore.AddRange({"chkFlash1", "on"})
            restore.AddRange({"btnSubmit", "Submit"})
            w.Post(restore.ToArray())
        End Try
    End Sub

    ' The contact form mails the visitor's comments to the site's address.
    <Fact>
    Public Sub ContactFormIsMailed()
        Dim sink = SmtpSink.Instance
        Dim visitor = PortalDb.NewName("v") & "@mailhost.example"
        Dim w As New WebSession
        w.Get("aspxpages/ContactUs.aspx")
        w.Post("txtMailid", visitor, "txtName", "Visitor One", "txtComments", "Please call me", "btnSubmit", "Submit")
        Assert.Equal("Your Message has been sent successfully", PortalDb.LabelText(w.Html, "lblResult"))
        ' After sending, the comments box comes back empty.
        Assert.Equal("", PortalDb.FieldValue(w.Html, "txtComments"))
        ' Looks up the mail sent to the site's address from the visitor.
        Dim msg = sink.MessageTo("info@pharmacontact.example", visitor)
        Assert.NotNull(msg)
        ' The visitor's name becomes the mail subject.
        Assert.Contains("Subject: Visitor One", msg.Data)
        Assert.Contains("Please call me", msg.Data)
    End Sub

    ' The home page lists the newest products of the universal master.
    <Fact>
    Public Sub HomeListsRecentProducts()
        Dim name = PortalDb.NewName("Recent product ")
        Dim code = PortalDb.NewNumber()
        ' Dated a year ahead, so the product is newer than any product already in the table.
        PortalDb.Exec("INSERT INTO UniversalProducts (ProductCode, ProductName, CreationDate) VALUES (@p0, @p1, @p2)", code, name, Date.Now.AddYears(1))
        Dim w As New WebSession
        w.Get("aspxpages/Home.aspx")
        Assert.Contains(">" & name & "<", w.Html)
    End Sub

    ' The SQL console logs in with its password from web.config, not the day's, and shows a query's rows.
    <Fact>
    Public Sub QaConsoleShowsAQuery()
        Dim w As New WebSession
        w.Get("aspxpages/QA.aspx")
        ' A password built from today's day and lower-case month abbreviation must be refused.
        w.Post("txtUsername", "admin", "txtPassword", Date.Today.ToString("ddMMM", Globalization.CultureInfo.InvariantCulture).ToLower(), "btnLogin", "Login")
        Assert.Equal("Login Failed", PortalDb.LabelText(w.Html, "lblLoginMessage"))
        w.Post("txtUsername", "admin", "txtPassword", QaPassword, "btnLogin", "Login")
        Assert.Contains("id=""divQuery""", w.Html)
        ' With this password the action option is disabled, so only select queries are offered.
        Assert.Matches("<input[^>]*id=""rbtAction""[^>]*disabled", w.Html)
        w.Post("QueryType", "rbtSelect", "txtQueryBox", "SELECT UserName, UniversalCustomerCode FROM PNetRegister WHERE UserName = 'demo'", "btnExecute", "Execute")
        ' W0001 is demo's UniversalCustomerCode, rendered as a row cell.
        Assert.Contains("<td style=""white-space:nowrap;"">W0001</td>", w.Html)
    End Sub

    ' With the second password an action query runs and reports the rows it changed.
    <Fact>
    Public Sub QaConsoleRunsAnUpdate()
        Dim user = PortalDb.NewName("q")
        PortalDb.Exec("INSERT INTO PNetAdminUsers (UserName, Password, AuthorityLevel) VALUES (@p0, 'x', 1)", user)
        Dim w As New WebSession
        w.Get("aspxpages/QA.aspx")
        ' The config password followed by "#1" also enables action queries.
        w.Post("txtUsername", "admin", "txtPassword", QaPassword & "#1", "btnLogin", "Login")
        w.Post("QueryType", "rbtAction", "txtQueryBox", "UPDATE PNetAdminUsers SET AuthorityLevel = 2 WHERE UserName = '" & user & "'", "btnExecute", "Execute")
        Assert.Equal("No of Rows Updated=1", PortalDb.LabelText(w.Html, "lblQueryMessage"))
        Assert.Equal(2, CInt(PortalDb.Scalar("SELECT AuthorityLevel FROM PNetAdminUsers WHERE UserName = @p0", user)))
    End Sub

    ' News with an ampersand is written to the news file and read back as typed.
    <Fact>
    Public Sub NewsWithAnAmpersandIsReadBack()
        Dim w As New WebSession
        w.Get("aspxpages/NewsUpdate.aspx")
        ' Builds alternating name/value pairs, so indexes 1, 3, 5, 7 and 9 hold the values of
        ' txtNews1 to txtNews5. For example, fields(3) is the text of txtNews2.
        Dim fields = Enumerable.Range(1, 5).SelectMany(Function(i) {"txtNews" & i, WebUtility.HtmlDecode(Regex.Match(w.Html, "<textarea name=""txtNews" & i & """[^>]*>([^<]*)</textarea>").Groups(1).Value.TrimStart(ControlChars.Cr, ControlChars.Lf))}).ToArray()
        ' Adds the flash pair only when it is checked, so the restore keeps its state.
        If Regex.IsMatch(w.Html, "<input[^>]*id=""chkFlash1""[^>]*checked") Then fields = fields.Concat({"chkFlash1", "on"}).ToArray()
        Dim news = PortalDb.NewName("Buy 2 & get 1 ")
        Try
            ' The flash pair is left out, so the box goes unchecked until the Finally block
            ' restores it.
            w.Post("txtNews1", news, "txtNews2", fields(3), "txtNews3", fields(5), "txtNews4", fields(7), "txtNews5", fields(9), "btnSubmit", "Submit")
            w.Get("aspxpages/NewsUpdate.aspx")
            ' The page must render the ampersand encoded, so the expected text is HtmlEncoded.
            Assert.Matches("<textarea name=""txtNews1""[^>]*>\s*" & WebUtility.HtmlEncode(news) & "</textarea>", w.Html)
        Finally
            ' Posts every captured pair back, restoring the texts and the flash state.
            w.Post(fields.Concat({"btnSubmit", "Submit"}).ToArray())
        End Try
    End Sub

    ' With the first password only, a statement run as a select changes no rows.
    <Fact>
    Public Sub QaConsoleWithoutActionsChangesNothing()
        Dim user = PortalDb.NewName("q")
        PortalDb.Exec("INSERT INTO PNetAdminUsers (UserName, Password, AuthorityLevel) VALUES (@p0, 'x', 1)", user)
        Dim w As New WebSession
        w.Get("aspxpages/QA.aspx")
        w.Post("txtUsername", "admin", "txtPassword", QaPassword, "btnLogin", "Login")
        ' The UPDATE statement is submitted under the select type.
        w.Post("QueryType", "rbtSelect", "txtQueryBox", "UPDATE PNetAdminUsers SET AuthorityLevel = 2 WHERE UserName = '" & user & "'", "btnExecute", "Execute")
        ' AuthorityLevel stays 1, so the statement changed nothing.
        Assert.Equal(1, CInt(PortalDb.Scalar("SELECT AuthorityLevel FROM PNetAdminUsers WHERE UserName = @p0", user)))
    End Sub
End Class
