Imports Xunit

' The menus that a login leads to, reached as a browser reaches them (GET,
' then the form posted back with its view state); member demo/demo of db/pnet-portal.sql.
Public Class PortalMenuTests

    ' A wrong password is refused; the member who logged in keeps the menu when the index is
    ' reloaded or the left index opened.
    <Fact>
    Public Sub MemberKeepsTheMenuOnReload()
        Dim w As New WebSession
        w.Get("aspxpages/IndexNew.aspx")
        w.Post("txtUserName", "demo", "txtPassword", "omed", "ddlOptType", "0", "btnLogin", "Login")
        Assert.Equal("User Not Found", PortalDb.FieldValue(w.Html, "txtUserName"))
        w.Post("txtUserName", "demo", "txtPassword", "demo", "ddlOptType", "0", "btnLogin", "Login")
        w.Get("aspxpages/IndexNew.aspx")
        Assert.Equal("DEMO", PortalDb.LabelText(w.Html, "lblResult"))
        w.Get("aspxpages/IndexLeft.aspx")
        Assert.Equal("DEMO", PortalDb.LabelText(w.Html, "lblResult"))
    End Sub

    ' Every stock-and-sales login, of the member and of an executive in turn, leads on to its
    ' menu (SelectNewIndex: IndexLeftNew beside the main frame), never back to the login form.
    <Fact>
    Public Sub StockAndSalesLoginReachesTheMenuEveryTime()
        Dim executive = PortalDb.NewName("x") & "@demo"
        PortalDb.NewExecutive(executive, True)
        Dim w As New WebSession
        For i = 1 To 10
            Dim member = i Mod 2 = 1
            w.Get("DistributorPages/Login4StockNSales.aspx")
            w.Post("txtUserName", If(member, "demo", executive), "txtPassword", If(member, "demo", "rep"), "ddlOptType", If(member, "0", "1"), "btnOK.x", "4", "btnOK.y", "4")
            Assert.DoesNotContain("id=""txtUserName""", w.Html)
            Assert.Contains("window.open('SelectNewIndex.aspx'", w.Html)
            w.Get("DistributorPages/SelectNewIndex.aspx")
            Assert.Contains("src=""IndexLeftNew.aspx""", w.Html)
            w.Get("DistributorPages/IndexLeftNew.aspx")
            Assert.Contains(If(member, "PendingApproval (", "ExecutiveReport.aspx"), w.Html)
        Next
    End Sub
End Class
