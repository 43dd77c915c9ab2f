Imports System.Linq
Imports Xunit

' Executives' log-ins to the distributor, written by the stock-and-sales login, shown to the
' distributor (013 ExecutiveLogDetails; 021 ShowExecutiveLoggedGrid, as DivisionwiseLogInReport opens it).
Public Class ReportsLogTests
    Private Shared ReadOnly Sessions As New ReportsSessions


    ''' <summary>
    ''' Opens the log report with the given query and returns the rows of grvExecutiveLogged, header
    ''' row first.
    ''' </summary>
    Private Shared Function LoggedGrid(d As WebSession, query As String) As List(Of String)
        d.Get("DistributorPages/ShowExecutiveLoggedGrid.aspx?" & query)
        Return ReportsDb.GridRows(d.Html, "grvExecutiveLogged")
    End Function

    <Fact>
    Public Sub LogInsAreCountedPerExecutiveOfTheDivision()
        Dim user = ReportsDb.NewName("g")
        Dim division = CStr(ReportsDb.NewNumber())
        ReportsDb.NewApprovedExecutive(user, division, "Onco")
        ' Each log-in in the shared other session writes one log row, so these two give two rows
        ' and a count of 2.
        Sessions.Executive(user & "@demo", "rep")
        Sessions.Executive(user & "@demo", "rep")
        ' The report takes its dates as dd/MM/yyyy, fixed by the invariant culture.
        Dim today = Date.Today.ToString("dd/MM/yyyy", Globalization.CultureInfo.InvariantCulture)

        Dim d = Sessions.Distributor()
        d.Get("DistributorPages/ExecutiveLogDetails.aspx")
        Assert.Equal(2, ReportsDb.GridRows(d.Html, "ASPxGridView1").Where(Function(r) r.Contains("|" & user & "@DEMO|")).Count())

        Dim rows = LoggedGrid(d, "Mode=Abstract&AllDivision=False&DivCode=" & division & "&DName=Onco&FromDate=" & today & "&ToDate=" & today)
        Assert.Equal("Name|UserID|DivisionName|NoOfLogins|LastLogin", rows(0))
        ' The header plus the one executive of this test's new division.
        Assert.Equal(2, rows.Count)
        Assert.StartsWith("Exec " & user & "|" & user & "@DEMO|Onco|2|", rows(1))
    End Sub

    <Fact>
    Public Sub LogReportsKeepToTheDivisionAndThePeriod()
        Dim user = ReportsDb.NewName("g"), other = ReportsDb.NewName("g")
        Dim division = CStr(ReportsDb.NewNumber())
        ReportsDb.NewApprovedExecutive(user, division, "Ortho")
        ReportsDb.NewApprovedExecutive(other, CStr(ReportsDb.NewNumber()), "Ortho 2")
        Sessions.Executive(user & "@demo", "rep")
        Sessions.Executive(other & "@demo", "rep")
        Dim today = Date.Today.ToString("dd/MM/yyyy", Globalization.CultureInfo.InvariantCulture)
        ' Summary mode takes a month as its first day in M/01/yyyy, with no leading zero on the
        ' month.
        Dim month = Date.Today.ToString("M/01/yyyy", Globalization.CultureInfo.InvariantCulture)
        Dim d = Sessions.Distributor()

        Dim details = LoggedGrid(d, "Mode=Details&AllDivision=False&DivCode=" & division & "&DName=Ortho&FromDate=" & today & "&ToDate=" & today)
        Assert.Equal(1, details.Where(Function(r) r.Contains(user & "@DEMO")).Count())
        Assert.DoesNotContain(details, Function(r) r.Contains(other & "@DEMO"))

        ' With AllDivision=True no division code is sent, so the executive of the other division
        ' is listed too.
        Dim summary = LoggedGrid(d, "Mode=Summary&AllDivision=True&SMonth=" & month)
        Assert.Contains("Division : All Divisions", d.Html)
        Assert.StartsWith("Exec " & other & "|" & other & "@DEMO|Ortho 2|1|1|", summary.Single(Function(r) r.Contains(other & "@DEMO")))

        Dim earlier = Date.Today.AddDays(-40).ToString("dd/MM/yyyy", Globalization.CultureInfo.InvariantCulture)
        Dim yesterday = Date.Today.AddDays(-1).ToString("dd/MM/yyyy", Globalization.CultureInfo.InvariantCulture)
        ' A period ending yesterday leaves out today's log-ins. The grid then renders no rows, not
        ' even its header, and the page says No Record Found instead.
        Assert.Empty(LoggedGrid(d, "Mode=Abstract&AllDivision=False&DivCode=" & division & "&DName=Ortho&FromDate=" & earlier & "&ToDate=" & yesterday))
        Assert.Contains(">No Record Found<", d.Html)
    End Sub
End Class
