Imports System.Linq
Imports Xunit

' An executive registers with the distributor (021 ExecutiveRegistration, GetUserName), the
' distributor approves it for a division (PendingApproval), lists it (ApprovedExecutives, with export)
' and switches it off and on through the syraVan module; 013 ResetPassword.
Public Class ReportsExecutiveTests
    Private Shared ReadOnly Sessions As New ReportsSessions


    ''' <summary>
    ''' Builds the module address as page, method and a URL-escaped JSON body
    ''' {"ExecutiveId":"&lt;id&gt;"} joined by "?", and returns the response text. Each
    ''' UpdateIsActive call flips IsActive: the tests call it once to switch an executive off and
    ''' twice to end where they began.
    ''' </summary>
    Private Shared Function ModuleCall(w As WebSession, page As String, id As Integer) As String
        Return w.Get("DistributorPages/syraVan?" & page & "?UpdateIsActive?" & Uri.EscapeDataString("{""ExecutiveId"":""" & id & """}"))
    End Function

    ''' <summary>
    ''' Reads IsActive straight from PharmaNet, so the tests check what the pages wrote rather than
    ''' what they display. CInt turns a missing row, which Scalar gives as Nothing, into 0.
    ''' </summary>
    Private Shared Function IsActive(id As Integer) As Integer
        Return CInt(ReportsDb.Scalar("PharmaNet", "SELECT IsActive FROM ExecutiveRegister WHERE ExecutiveID = @p0", id))
    End Function

    ''' <summary>
    ''' Opens the stock-and-sales login page and then the registration form, in that order, so the
    ''' form posted next is the registration page's.
    ''' </summary>
    Private Shared Function Register(user As String) As WebSession
        Dim w = Sessions.Other
        w.Get("DistributorPages/Login4StockNSales.aspx")
        w.Get("DistributorPages/ExecutiveRegistration.aspx")
        Return Register(w, user)
    End Function

    ''' <summary>
    ''' Post takes no address, so this sends the form of the page the session is on. The user id
    ''' goes bare and the site stores it as user@DEMO, which is how the tests find the row again.
    ''' The password pw1 is what the refused log-in tries later.
    ''' </summary>
    Private Shared Function Register(w As WebSession, user As String) As WebSession
        w.Post("txtName", "Exec " & user, "txtCName", "Test Pharma", "txtAddress1", "1 Road", "txtAddress2", "", "txtAddress3", "",
               "txtCity", "Chennai", "txtPincode", "600001", "txtEmail", user & "@mailhost.example", "txtPNo", "9000000001",
               "txtDivision", "Cardio", "txtDesignation", "Rep", "txtUserID", user, "txtPassword", "pw1", "btnSubmit", "Submit")
        Return w
    End Function

    ''' <summary>An executive waiting for W0001's approval (password rep).</summary>
    Private Shared Function NewPendingExecutive(user As String) As Integer
        ' Writes straight into PharmaNet the state a registration leaves: an inactive executive
        ' and an unapproved W0001 link without a division. The password goes through the site's
        ' own Encrypt, so a log-in with "rep" matches the stored form.
        Dim id = ReportsDb.NewNumber()
        ReportsDb.Exec("PharmaNet", "INSERT INTO ExecutiveRegister (ExecutiveID, Name, UserID, Password, IsActive) VALUES (@p0, @p1, @p2, @p3, 0)",
                       id, "Exec " & user, user & "@DEMO", Fennoren.Web.PharmaNet.Helper.Encrypt("rep"))
        ReportsDb.Exec("PharmaNet", "INSERT INTO ExecutiveDistributorLink (ExecutiveID, DistributorCode, RequestedOn, IsApproved) VALUES (@p0, 'W0001', @p1, 0)",
                       id, Date.Now)
        Return id
    End Function

    <Fact>
    Public Sub ExecutiveIsRegisteredApprovedAndSwitchedOffThroughTheModule()
        Dim user = ReportsDb.NewName("r")
        Dim division = CStr(ReportsDb.NewNumber())
        Assert.Equal("Successfully Updated", ReportsDb.Field(Register(user).Html, "hdnMessage"))
        Dim id = CInt(ReportsDb.Scalar("PharmaNet", "SELECT ExecutiveID FROM ExecutiveRegister WHERE UserID = @p0", user & "@DEMO"))
        Assert.Equal(0, IsActive(id))

        Dim d = Sessions.Distributor()
        d.Get("DistributorPages/PendingApproval.aspx")
        Assert.Contains(ReportsDb.GridRows(d.Html, "ASPxGridView1"), Function(r) r.Contains(user & "@DEMO"))
        ' Approval takes two posts in this order. First, btnAdd attaches the division to the
        ' executive picked by txtEID: ASBDivision carries the division's name and
        ' ASBDivision$value its code. Then btnAccept, posted without txtEID, acts on the selection
        ' the page kept.
        d.Post("txtEID", CStr(id), "hdnEmployeeDetails", "Exec " & user & "|Test Pharma|Cardio|Rep|" & user & "@DEMO",
               "ASBDivision", "Cardio", "ASBDivision$value", division, "btnAdd", "Add")
        d.Post("btnAccept", "Accept")
        Assert.Equal("The Selected Executive  is  Accepted...", ReportsDb.Field(d.Html, "hdnMessage"))
        Assert.Equal(1, IsActive(id))
        ' Accepting copies the link into ExecutiveDistributorLinkApproved, with the division's
        ' name under its code.
        Assert.Equal("Cardio", ReportsDb.Scalar("PharmaNet", "SELECT DivisionName FROM ExecutiveDistributorLinkApproved WHERE ExecutiveID = @p0 AND DivisionCode = @p1", id, division))

        d.Get("DistributorPages/ApprovedExecutives.aspx")
        ' Single also checks that the executive is listed exactly once.
        Dim row = ReportsDb.GridRows(d.Html, "ASPxGridView1").Single(Function(r) r.Contains("Exec " & user))
        Assert.StartsWith("Exec " & user & "|Test Pharma|Cardio|Rep|" & user & "@DEMO|", row)
        ' Check.png marks an active executive and Uncheck.png an inactive one. The id is digits
        ' only, so it needs no regex escaping.
        Assert.Matches("data-key=""" & id & """ src=""../images/Check.png""", d.Html)

        Assert.StartsWith("Success", ModuleCall(d, "ApprovedExecutives", id))
        Assert.Equal(0, IsActive(id))
        d.Get("DistributorPages/ApprovedExecutives.aspx")
        Assert.Matches("data-key=""" & id & """ src=""../images/Uncheck.png""", d.Html)
        ' The right password is now refused as inactive. The id is typed with a lowercase @demo
        ' and still matches the stored @DEMO.
        Assert.Equal("In Active User", ReportsDb.Field(Sessions.Executive(user & "@demo", "pw1").Html, "hdnMessage"))
    End Sub

    <Fact>
    Public Sub ModuleSwitchesBackOnAndCallsOnlyBasePages()
        Dim user = ReportsDb.NewName("s")
        ' NewApprovedExecutive writes IsActive 1, so two module calls, off and then on, must leave
        ' it at 1.
        Dim id = ReportsDb.NewApprovedExecutive(user, CStr(ReportsDb.NewNumber()), "Neuro")
        Dim d = Sessions.Distributor()
        ModuleCall(d, "ApprovedExecutives", id)
        ModuleCall(d, "ApprovedExecutives", id)
        Assert.Equal(1, IsActive(id))
        ' ApprovedExecutivesNew has no module methods (it is no syraVan.BasePage)
        Assert.DoesNotContain("Success", ModuleCall(d, "ApprovedExecutivesNew", id))
        Assert.Equal(1, IsActive(id))
        ' a page whose address names the module is served; a call without its parameter part is reported
        Assert.Contains("ASPxGridView1", d.Get("DistributorPages/ApprovedExecutives.aspx?from=syraVan"))
        Assert.Contains("ErrorCheck: ", d.Get("DistributorPages/syraVan?ApprovedExecutives?UpdateIsActive"))
        ' a public method of the page that is no WebMethod is not called
        Assert.Equal("", d.Get("DistributorPages/syraVan?ApprovedExecutives?GetDivision?x"))
        ' A non-empty hdnValues is what an accepted log-in leaves, as in the reset tests. So the
        ' executive still gets in with its password rep.
        Assert.NotEqual("", ReportsDb.Field(Sessions.Executive(user & "@demo", "rep").Html, "hdnValues"))
    End Sub

    <Fact>
    Public Sub TakenUserIdIsReportedAndRefused()
        Dim user = ReportsDb.NewName("t")
        Dim w = Sessions.Other
        ' GetUserName answers "False" while the id is free and "True" once it is taken.
        Assert.Equal("False", w.Get("DistributorPages/GetUserName.aspx?DistCode=W0001&DistAbbr=DEMO&UserID=" & user))
        Try
            Register(user)
            ' The suffix after "@" in the query does not hide the clash: with DistAbbr DEMO, the
            ' taken id is found under another suffix too.
            Assert.Equal("True", w.Get("DistributorPages/GetUserName.aspx?DistCode=W0001&DistAbbr=DEMO&UserID=" & user & "@anything"))
            ' A second registration with the same id is refused with this message, which starts
            ' with a space, and adds no second row.
            Assert.Equal(" The Id " & user & " is not Available", ReportsDb.Field(Register(user).Html, "hdnMessage"))
            Assert.Equal("1", ReportsDb.Scalar("PharmaNet", "SELECT COUNT(*) FROM ExecutiveRegister WHERE UserID = @p0", user & "@DEMO").ToString())
        Finally
            ' the request would wait in the distributor's pending list
            ReportsDb.Exec("PharmaNet", "DELETE FROM ExecutiveDistributorLink WHERE ExecutiveID IN (SELECT ExecutiveID FROM ExecutiveRegister WHERE UserID = @p0)", user & "@DEMO")
        End Try
    End Sub

    <Fact>
    Public Sub ExecutiveWithoutADistributorIsLinkedToTheWholesalerPickedInTheGrid()
        Dim user = ReportsDb.NewName("g")
        Dim w = Sessions.Other
        ' Entering through IndexNew gives the session no distributor, so the registration form
        ' offers a grid of wholesalers to pick from.
        w.Get("aspxpages/IndexNew.aspx")
        w.Get("DistributorPages/ExecutiveRegistration.aspx")
        ' GridRows counts the header as entry 0, while Select$ counts data rows from 0, hence the
        ' minus one. For example, W0001 found at entry 3 is selected as Select$2.
        Dim row = ReportsDb.GridRows(w.Html, "ASPxGridView1").FindIndex(Function(r) r.Contains("|W0001|")) - 1
        w.Post("__EVENTTARGET", "ASPxGridView1$grid", "__EVENTARGUMENT", "Select$" & row)
        Try
            Register(w, user)
            Assert.Equal("Successfully Updated", ReportsDb.Field(w.Html, "hdnMessage"))
            Assert.Equal("W0001", ReportsDb.Scalar("PharmaNet", "SELECT l.DistributorCode FROM ExecutiveDistributorLink l JOIN ExecutiveRegister r ON r.ExecutiveID = l.ExecutiveID WHERE r.UserID = @p0", user & "@DEMO"))
        Finally
            ReportsDb.Exec("PharmaNet", "DELETE FROM ExecutiveDistributorLink WHERE ExecutiveID IN (SELECT ExecutiveID FROM ExecutiveRegister WHERE UserID = @p0)", user & "@DEMO")
        End Try
    End Sub

    <Fact>
    Public Sub AcceptNeedsADivisionAndRejectDropsTheRequest()
        Dim id = NewPendingExecutive(ReportsDb.NewName("p"))
        Dim d = Sessions.Distributor()
        d.Get("DistributorPages/PendingApproval.aspx")
        d.Post("txtEID", CStr(id), "btnAccept", "Accept")
        Assert.Equal("Must Choose The Division name", ReportsDb.Field(d.Html, "hdnMessage"))
        Assert.Equal(0, IsActive(id))

        ' Reject deletes the pending link, so the count below falls to zero.
        d.Post("txtEID", CStr(id), "btnReject", "Reject")
        Assert.Equal("The Selected Executive is  Rejected...", ReportsDb.Field(d.Html, "hdnMessage"))
        Assert.Equal("0", ReportsDb.Scalar("PharmaNet", "SELECT COUNT(*) FROM ExecutiveDistributorLink WHERE ExecutiveID = @p0", id).ToString())
    End Sub

    <Fact>
    Public Sub ExecutiveWithADivisionAddedButNotSavedIsDeletedAndLeavesTheList()
        Dim user = ReportsDb.NewName("d")
        Dim id = ReportsDb.NewApprovedExecutive(user, CStr(ReportsDb.NewNumber()), "Ortho")
        Dim d = Sessions.Distributor()
        d.Get("DistributorPages/ApprovedExecutives.aspx")
        ' On this page hdnEmployeeDetails starts with the executive id, unlike the PendingApproval
        ' form. The grvDivisionName postback with the id selects that executive for the buttons
        ' that follow.
        d.Post("txtEID", CStr(id), "hdnEmployeeDetails", id & "|Exec " & user & "|Test Pharma|Ortho||" & user & "@DEMO",
               "__EVENTTARGET", "grvDivisionName", "__EVENTARGUMENT", CStr(id))
        d.Post("ASBDivision", "Neuro", "ASBDivision$value", CStr(ReportsDb.NewNumber()), "btnAdd", "Add")
        ' Delete removes every approved link of the executive, including the division added but
        ' never saved. The grid in the answer no longer lists the executive.
        d.Post("btnDelete", "Delete")
        Assert.Equal("Successfully Deleted..", ReportsDb.Field(d.Html, "hdnMessage"))
        Assert.Equal("0", ReportsDb.Scalar("PharmaNet", "SELECT COUNT(*) FROM ExecutiveDistributorLinkApproved WHERE ExecutiveID = @p0", id).ToString())
        Assert.DoesNotContain(ReportsDb.GridRows(d.Html, "ASPxGridView1"), Function(r) r.Contains("Exec " & user))
    End Sub

    <Fact>
    Public Sub ApprovedExecutivesAreExportedAsAWorkbook()
        Dim user = ReportsDb.NewName("x")
        ReportsDb.NewApprovedExecutive(user, CStr(ReportsDb.NewNumber()), "Derma")
        Dim d = Sessions.Distributor()
        d.Get("DistributorPages/ApprovedExecutives.aspx")
        ' Posting the format with btnSave answers with the export instead of the page: status OK,
        ' no <html, and the executive's name and id in the body.
        d.Post("ddlExportFormat", "xls", "btnSave", "Save")
        Assert.Equal(Net.HttpStatusCode.OK, d.Status)
        Assert.DoesNotContain("<html", d.Html)
        Assert.Contains("Exec " & user, d.Html)
        Assert.Contains(user & "@DEMO", d.Html)
    End Sub

    <Fact>
    Public Sub ResetPasswordOfAnExecutiveLetsItInWith123456()
        Dim user = ReportsDb.NewName("e")
        Dim id = ReportsDb.NewApprovedExecutive(user, CStr(ReportsDb.NewNumber()), "Gastro")
        Dim d = Sessions.Distributor()
        d.Get("DistributorPages/ResetPassword.aspx")
        ' The reset is raised as a btnResetExecutive postback, with the executive's id in
        ' ASBExecutive$value.
        d.Post("ASBExecutive", "Exec " & user, "ASBExecutive$value", CStr(id), "__EVENTTARGET", "btnResetExecutive")
        Assert.Contains("alert('Update Sucessfully')", d.Html)
        ' After the reset, rep is refused and 123456 lets the executive in as one of W0001.
        Assert.Equal("Invalid UserName or password", ReportsDb.Field(Sessions.Executive(user & "@demo", "rep").Html, "hdnMessage"))
        Assert.StartsWith("1|W0001|DEMO|", ReportsDb.Field(Sessions.Executive(user & "@demo", "123456").Html, "hdnValues"))
        ' an executive of another distributor keeps its password
        Dim other = ReportsDb.NewNumber()
        ' This executive belongs to W0002, so W0001's reset must leave its stored password x
        ' untouched.
        ReportsDb.Exec("PharmaNet", "INSERT INTO ExecutiveRegister (ExecutiveID, Name, UserID, Password, IsActive) VALUES (@p0, 'Exec other', @p1, 'x', 1)", other, other & "@ELSE")
        ReportsDb.Exec("PharmaNet", "INSERT INTO ExecutiveDistributorLink (ExecutiveID, DistributorCode, RequestedOn, IsApproved) VALUES (@p0, 'W0002', @p1, 1)", other, Date.Now)
        d.Get("DistributorPages/ResetPassword.aspx")
        d.Post("ASBExecutive", "Exec other", "ASBExecutive$value", CStr(other), "__EVENTTARGET", "btnResetExecutive")
        Assert.Equal("x", ReportsDb.Scalar("PharmaNet", "SELECT Password FROM ExecutiveRegister WHERE ExecutiveID = @p0", other))
    End Sub

    <Fact>
    Public Sub ResetPasswordOfADivisionResetsOnlyItsExecutives()
        Dim division = CStr(ReportsDb.NewNumber())
        Dim inDivision = ReportsDb.NewName("e")
        Dim elsewhere = ReportsDb.NewName("e")
        ReportsDb.NewApprovedExecutive(inDivision, division, "Pulmo")
        ReportsDb.NewApprovedExecutive(elsewhere, CStr(ReportsDb.NewNumber()), "Pulmo 2")
        Dim d = Sessions.Distributor()
        d.Get("DistributorPages/ResetPassword.aspx")
        ' The reset goes by the code in ASBDivision$value. The second executive, whose division
        ' has another code, keeps rep.
        d.Post("ASBDivision", "Pulmo", "ASBDivision$value", division, "__EVENTTARGET", "btnResetbydivision")
        Assert.Contains("alert('Update Sucessfully')", d.Html)
        Assert.StartsWith("1|W0001|DEMO|", ReportsDb.Field(Sessions.Executive(inDivision & "@demo", "123456").Html, "hdnValues"))
        Assert.StartsWith("1|W0001|DEMO|", ReportsDb.Field(Sessions.Executive(elsewhere & "@demo", "rep").Html, "hdnValues"))
    End Sub
End Class
