Imports System.Linq
Imports System.Text.RegularExpressions
Imports Xunit

' Messages between the distributor and its executives (021 Message, 013 IndexLeftNew's Inbox) and
' the pop-up notices of divisions (021 DivisionPopUpMessage, h_DivisionPopUpMessage; 013 News,
' Index_StockNSales).
Public Class ReportsMessageTests
    Private Shared ReadOnly Sessions As New ReportsSessions


    ''' <summary>
    ''' Reads the unread count from the "Inbox (n)" label of the left menu. Without the label the
    ''' match is empty, so CInt throws and the test fails there.
    ''' </summary>
    Private Shared Function InboxCount(d As WebSession) As Integer
        d.Get("DistributorPages/IndexLeftNew.aspx")
        Return CInt(Regex.Match(d.Html, ">Inbox \((\d+)\)<").Groups(1).Value)
    End Function

    ''' <summary>
    ''' Saves a pop-up notice for a division. An unchecked box is posted as no field at all, so the
    ''' inactive case simply omits chkIsActive.
    ''' </summary>
    Private Shared Function SavePopUp(d As WebSession, division As String, subject As String, text As String, active As Boolean) As WebSession
        d.Get("DistributorPages/DivisionPopUpMessage.aspx")
        If active Then
            d.Post("ASBDivision", "Division " & division, "ASBDivision$value", division, "txtSubject", subject, "txtMessage", text, "chkIsActive", "on", "btnAdd", "Add")
        Else
            d.Post("ASBDivision", "Division " & division, "ASBDivision$value", division, "txtSubject", subject, "txtMessage", text, "btnAdd", "Add")
        End If
        Return d
    End Function

    <Fact>
    Public Sub MessageSentToAnExecutiveIsListedInTheInboxAsNew()
        Dim user = ReportsDb.NewName("m")
        Dim division = CStr(ReportsDb.NewNumber())
        ReportsDb.NewApprovedExecutive(user, division, "Cardio")
        Dim subject = ReportsDb.NewName("Target ")
        Dim d = Sessions.Distributor()
        d.Get("DistributorPages/Message.aspx")
        d.Post("ASBDivision", "Cardio", "ASBDivision$value", division, "ASBToUserID", user & "@DEMO", "txtSubject", subject,
               "txtMessage", "Sell 100 strips", "btnSend", "Send")
        Assert.Equal("Message has been Sent Successfully.", ReportsDb.Field(d.Html, "hdnMessage"))

        ' The message is stored with the day only, so the grid shows it as MM/dd/yyyy 00:00:00.
        Dim today = Date.Today.ToString("MM/dd/yyyy", Globalization.CultureInfo.InvariantCulture)
        Assert.Contains("ADMIN|" & user & "@DEMO|" & subject & "|Sell 100 strips|" & today & " 00:00:00|Cardio|", ReportsDb.GridRows(d.Html, "ASPxGridView1"))
        ' A message not yet read is drawn as a blue row.
        Assert.Matches("<tr style=""color:Blue;"">\s*<td>ADMIN</td><td>" & user & "@DEMO</td><td>" & subject & "</td>", d.Html)
    End Sub

    ' An executive approved for a division (PendingApproval) gets the message sent to all executives of it.
    <Fact>
    Public Sub MessageToAllExecutivesOfADivisionReachesItsApprovedExecutive()
        ' The executive is inserted as pending and approved through PendingApproval. Its division
        ' link is therefore the one the site writes, not the one NewApprovedExecutive would write.
        Dim user = ReportsDb.NewName("e"), division = CStr(ReportsDb.NewNumber()), id = ReportsDb.NewNumber()
        ReportsDb.Exec("PharmaNet", "INSERT INTO ExecutiveRegister (ExecutiveID, Name, UserID, Password, IsActive) VALUES (@p0, @p1, @p2, @p3, 0)",
                       id, "Exec " & user, user & "@DEMO", Fennoren.Web.PharmaNet.Helper.Encrypt("rep"))
        ReportsDb.Exec("PharmaNet", "INSERT INTO ExecutiveDistributorLink (ExecutiveID, DistributorCode, RequestedOn, IsApproved) VALUES (@p0, 'W0001', @p1, 0)", id, Date.Now)
        Dim d = Sessions.Distributor()
        d.Get("DistributorPages/PendingApproval.aspx")
        d.Post("txtEID", CStr(id), "hdnEmployeeDetails", "Exec " & user & "|Test Pharma|Cardio|Rep|" & user & "@DEMO",
               "ASBDivision", "Cardio", "ASBDivision$value", division, "btnAdd", "Add")
        d.Post("btnAccept", "Accept")
        Dim subject = ReportsDb.NewName("Meeting ")
        d.Get("DistributorPages/Message.aspx")

        ' chkAllExecutive takes the place of ASBToUserID and sends the message to every executive
        ' of the division.
        d.Post("ASBDivision", "Cardio", "ASBDivision$value", division, "chkAllExecutive", "on", "txtSubject", subject, "txtMessage", "Monday 10am", "btnSend", "Send")

        Assert.Equal("Message has been Sent Successfully.", ReportsDb.Field(d.Html, "hdnMessage"))
        ' The subject is unique to this test, so the message row found with it must be addressed
        ' to the approved executive.
        Assert.Equal(user & "@DEMO", ReportsDb.Scalar("PharmaNet", "SELECT ToUser FROM MessageDetails WHERE Subject = @p0", subject))
    End Sub

    <Fact>
    Public Sub OpeningAMessageToTheDistributorMarksItRead()
        Dim subject = ReportsDb.NewName("Need stock ")
        ' Adds an unread message to ADMIN, written with positional values in the table's column
        ' order. It keeps the inbox count at 1 or more.
        ReportsDb.Exec("PharmaNet", "INSERT INTO MessageDetails VALUES (1, 'someone@DEMO', 'ADMIN', @p0, 'Send 10 strips', 0, 0, @p1, '1')", subject, Date.Today)
        Dim d = Sessions.Distributor()
        Dim before = InboxCount(d)
        Assert.True(before >= 1)
        Dim id = CInt(ReportsDb.Scalar("PharmaNet", "SELECT MessageID FROM MessageDetails WHERE Subject = @p0", subject))

        d.Get("DistributorPages/Message.aspx")
        ' Opening is a grid postback with the message id as its argument. It leaves hdnMessage
        ' empty and sets ViewState to 1.
        d.Post("hdnMessageId", CStr(id), "__EVENTTARGET", "ASPxGridView1", "__EVENTARGUMENT", CStr(id))
        Assert.Equal("", ReportsDb.Field(d.Html, "hdnMessage"))
        Assert.Equal("1", ReportsDb.Scalar("PharmaNet", "SELECT ViewState FROM MessageDetails WHERE MessageID = @p0", id).ToString())
        Assert.Equal(before - 1, InboxCount(d))
    End Sub

    <Fact>
    Public Sub SendingNeedsADivisionAndAnExecutive()
        ' Checks run in this order: with no division, the division is asked for first; with a
        ' division but no recipient, the executive is asked for.
        Dim d = Sessions.Distributor()
        d.Get("DistributorPages/Message.aspx")
        d.Post("txtSubject", "No one", "txtMessage", "text", "btnSend", "Send")
        Assert.Equal("Please Select Division And Executive", ReportsDb.Field(d.Html, "hdnMessage"))
        d.Post("ASBDivision", "Cardio", "ASBDivision$value", "5", "txtSubject", "No one", "txtMessage", "text", "btnSend", "Send")
        Assert.Equal("Please Select Executive", ReportsDb.Field(d.Html, "hdnMessage"))
    End Sub

    <Fact>
    Public Sub PopUpMessageReachesOnlyTheDivisionsExecutives()
        Dim division = CStr(ReportsDb.NewNumber())
        Dim user = ReportsDb.NewName("n"), other = ReportsDb.NewName("n")
        ReportsDb.NewApprovedExecutive(user, division, "Cardio")
        ReportsDb.NewApprovedExecutive(other, CStr(ReportsDb.NewNumber()), "Neuro")
        Dim text = ReportsDb.NewName("Scheme 10+1 ")
        ' An empty hdnErrorMessage means the notice was saved. The grid row shows the division
        ' code, subject, text, the active flag True and demo.
        Dim d = SavePopUp(Sessions.Distributor(), division, "Offer", text, True)
        Assert.Equal("", ReportsDb.Field(d.Html, "hdnErrorMessage"))
        Assert.Contains(ReportsDb.GridRows(d.Html, "ASPxGridView1"), Function(r) r.Contains("|" & division & "|") AndAlso r.Contains("|Offer|" & text & "|True|demo|"))

        ' News shows the notice only to executives of that division, checked against an executive
        ' of another division.
        Dim w = Sessions.Executive(user & "@demo", "rep")
        w.Get("aspxpages/News.aspx")
        Assert.Contains(">" & text & "<", w.Html)
        Dim o = Sessions.Executive(other & "@demo", "rep")
        o.Get("aspxpages/News.aspx")
        Assert.DoesNotContain(text, o.Html)
    End Sub

    <Fact>
    Public Sub ChangedPopUpMessageKeepsTheOldTextInHistory()
        Dim division = CStr(ReportsDb.NewNumber())
        Dim first = ReportsDb.NewName("First "), second = ReportsDb.NewName("Second ")
        ' Saving again for the same division replaces the current notice in PNetDistributor's
        ' PopUpMessage.
        Dim d = SavePopUp(Sessions.Distributor(), division, "One", first, True)
        SavePopUp(d, division, "Two", second, True)
        Assert.Equal(second, ReportsDb.Scalar("PNetDistributor", "SELECT Message FROM PopUpMessage WHERE DivisionCode = @p0", division))

        ' The history page keeps the replaced text and does not list the current one.
        d.Get("DistributorPages/h_DivisionPopUpMessage.aspx")
        Assert.Contains(ReportsDb.GridRows(d.Html, "ASPxGridView1"), Function(r) r.Contains("|" & division & "|") AndAlso r.Contains("|One|" & first & "|demo|"))
        Assert.DoesNotContain(second, d.Html)
    End Sub

    <Fact>
    Public Sub InactivePopUpMessageIsNotShownAndADivisionIsNeeded()
        Dim division = CStr(ReportsDb.NewNumber())
        Dim user = ReportsDb.NewName("q")
        ReportsDb.NewApprovedExecutive(user, division, "Derma")
        Dim text = ReportsDb.NewName("Quiet ")
        ' The inactive notice is saved, but News must not show it.
        Dim d = SavePopUp(Sessions.Distributor(), division, "Off", text, False)
        Dim w = Sessions.Executive(user & "@demo", "rep")
        w.Get("aspxpages/News.aspx")
        Assert.DoesNotContain(text, w.Html)

        d.Get("DistributorPages/DivisionPopUpMessage.aspx")
        ' Saving without a division is refused through hdnErrorMessage.
        d.Post("txtSubject", "Any", "txtMessage", "text", "btnAdd", "Add")
        Assert.Equal("Please Select Division", ReportsDb.Field(d.Html, "hdnErrorMessage"))
    End Sub
End Class
