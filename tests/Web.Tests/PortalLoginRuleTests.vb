Imports Xunit

' The rules of the distributor's stock-and-sales login (013 Login, laid out as
' DistributorPages/Login4StockNSales.aspx), on the distributor of db/distributor.sql (W0001, DEMO).
Public Class PortalLoginRuleTests

    ''' <summary>
    ''' Each login gets a new session, loads the page first and then posts the form as a browser
    ''' would, with the image button's click coordinates (btnOK.x and btnOK.y) and the chosen login
    ''' type; the test then reads the session's Html.
    ''' </summary>
    Private Shared Function Login(user As String, password As String, type As String) As WebSession
        Dim w As New WebSession
        w.Get("DistributorPages/Login4StockNSales.aspx")
        w.Post("txtUserName", user, "txtPassword", password, "ddlOptType", type, "btnOK.x", "4", "btnOK.y", "4")
        Return w
    End Function

    ''' <summary>
    ''' The refused-login tests expect this count to be 0, so a refused executive must leave no
    ''' ExecutiveLog row.
    ''' </summary>
    Private Shared Function LogCount(id As Integer) As Integer
        Return CInt(PortalDb.Scalar("SELECT COUNT(*) FROM ExecutiveLog WHERE ExecutiveID = @p0", id))
    End Function

    <Fact>
    Public Sub WrongPasswordIsRefused()
        Dim w = Login("demo", "omed", "0")
        Assert.Equal("Invalid UserName or password", PortalDb.FieldValue(w.Html, "hdnMessage"))
        ' Only a successful login renders hdnValues, so its absence here confirms the refusal.
        Assert.DoesNotContain("id=""hdnValues""", w.Html)
    End Sub

    <Fact>
    Public Sub InactiveExecutiveIsRefused()
        Dim user = PortalDb.NewName("i") & "@demo"
        Dim id = PortalDb.NewExecutive(user, False)
        Dim w = Login(user, "rep", "1")
        Assert.Equal("In Active User", PortalDb.FieldValue(w.Html, "hdnMessage"))
        Assert.DoesNotContain("id=""hdnValues""", w.Html)
        Assert.Equal(0, LogCount(id))
    End Sub

    <Fact>
    Public Sub ExecutiveWithoutTheDistributorSuffixIsDenied()
        ' Unlike the other executives, this user id has no "@demo" suffix, so the login is denied
        ' even though the executive is active.
        Dim user = PortalDb.NewName("s")
        Dim id = PortalDb.NewExecutive(user, True)
        Dim w = Login(user, "rep", "1")
        Assert.Equal("Access Denied !....", PortalDb.FieldValue(w.Html, "hdnMessage"))
        Assert.DoesNotContain("id=""hdnValues""", w.Html)
        Assert.Equal(0, LogCount(id))
    End Sub

    ' A password whose stored (encrypted) form holds a quote logs in like any other.
    <Fact>
    Public Sub ExecutiveWithAQuoteInTheStoredPasswordLogsIn()
        Dim user = PortalDb.NewName("p") & "@demo"
        Dim id = PortalDb.NewExecutive(user, True)
        PortalDb.Exec("UPDATE ExecutiveRegister SET Password = @p0 WHERE ExecutiveID = @p1", Fennoren.Web.PharmaNet.Helper.Encrypt("pa#1word"), id)
        Dim w = Login(user, "pa#1word", "1")
        ' The user id is expected upper-cased after W0001 and DEMO; for example, "p1a2b3c4@demo"
        ' should give "1|W0001|DEMO|P1A2B3C4@DEMO".
        Assert.Equal("1|W0001|DEMO|" & user.ToUpperInvariant(), PortalDb.FieldValue(w.Html, "hdnValues"))
    End Sub
End Class
