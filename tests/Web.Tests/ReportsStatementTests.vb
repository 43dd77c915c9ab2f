Imports System.Linq
Imports Xunit

' A manufacturer's representative logs in (013 RepresentativeLogin) and reads the stock-and-sales
' statement of a month, or of one product month by month (ShowStockAndSalesStatementReport(Productwise),
' XtraReports rendered by the viewer), from the figures uploaded into PNetManufacturerwiseStockAndSale.
Public Class ReportsStatementTests
    ' One browser session for the representatives' logins (each session of the site holds a connection).
    Private Shared ReadOnly Visitor As New WebSession

    ''' <summary>
    ''' Writes one month's figures for one product of the manufacturer, with every other column
    ''' zero. The month is its first day.
    ''' </summary>
    Private Shared Sub Upload(mfr As String, code As Integer, name As String, month As Date, opening As Double,
                              sales As Double, closing As Double, saleValue As Double)
        ReportsDb.Exec("PharmaNet", "INSERT INTO PNetManufacturerwiseStockAndSale (ManufacturerCode, ProductCode, ProductName, OpeningStock, " &
            "Receipt, PrevSale, Sales, SalesFree, Adjustment, ClosingStock, StockFree, StockValue, StockValueWithoutTax, SaleValue, " &
            "SaleValueWithoutTax, PendingOrder, MonthOfStatistics) VALUES (@p0, @p1, @p2, @p3, 0, 0, @p4, 0, 0, @p5, 0, 0, 0, @p6, 0, 0, @p7)",
            mfr, code, name, opening, sales, closing, saleValue, month)
    End Sub

    ''' <summary>
    ''' Logs in with the manufacturer code and the password "password" in the shared Visitor
    ''' session. The mode decides which statement page the log-in leads to.
    ''' </summary>
    Private Shared Function Representative(mfr As String, mode As String) As WebSession
        Dim w = Visitor
        w.Get("DistributorPages/RepresentativeLogin.aspx?Mode=" & mode)
        w.Post("txtUserName", mfr, "txtPassword", "password", "btnLogin", "Login")
        Return w
    End Function

    <Fact>
    Public Sub MonthStatementShowsTheUploadedFiguresAndTheirTotals()
        Dim mfr = ReportsDb.NewName("M")
        Upload(mfr, 1, "Amlo 5", New Date(2025, 6, 1), 30, 10, 20, 100.5)
        Upload(mfr, 2, "Beta 10", New Date(2025, 6, 1), 12, 4, 8, 40)
        ' A product of the following month, which the earlier month's statement must leave out.
        Upload(mfr, 3, "Gamma July", New Date(2025, 7, 1), 1, 1, 1, 7)

        Dim w = Representative(mfr, "Month")
        Assert.EndsWith("DistributorPages/StockAndSalesStatement.aspx", w.Url)
        ' The month is passed as its first day, yyyy-MM-dd.
        w.Get("DistributorPages/ShowStockAndSalesStatementReport.aspx?Month=2025-06-01")

        ' The viewer's text is flattened to words joined by single spaces, so the totals can be
        ' matched as one string.
        Dim report = ReportsDb.Text(w.Html, "rptViewer")
        Assert.Contains(mfr, report)
        Assert.Contains("Jun-2025", report)
        Assert.Contains("Amlo 5", report)
        Assert.Contains("Beta 10", report)
        Assert.DoesNotContain("Gamma July", report)
        ' totals of the month: opening 42, sales 14, closing 28, sale value 140.50
        Assert.Contains("140.50 28.00 14.00 42.00 Grand Total", report)
    End Sub

    <Fact>
    Public Sub ProductwiseStatementListsTheProductMonthByMonth()
        Dim mfr = ReportsDb.NewName("M")
        Upload(mfr, 7, "Delta", New Date(2025, 5, 1), 5, 2, 3, 20)
        Upload(mfr, 7, "Delta", New Date(2025, 6, 1), 3, 1, 2, 10.25)
        ' Product 8 shares the month but not the code, so it stays out of product 7's totals.
        Upload(mfr, 8, "Other", New Date(2025, 6, 1), 9, 9, 9, 90)

        Dim w = Representative(mfr, "Product")
        Assert.EndsWith("DistributorPages/StockAndSalesStatementProductwise.aspx", w.Url)
        w.Get("DistributorPages/ShowStockAndSalesStatementReportProductwise.aspx?ProductCode=7&ProductName=Delta")

        Dim report = ReportsDb.Text(w.Html, "rptViewer")
        ' The months are listed in order, earlier first.
        Assert.Matches("May-2025 .*Jun-2025", report)
        ' Product 7's totals over both months, in the month statement's column order: sale value
        ' 20 + 10.25 = 30.25, closing 3 + 2 = 5, sales 2 + 1 = 3, opening 5 + 3 = 8.
        Assert.Contains("30.25 5.00 3.00 8.00 Grand Total", report)
    End Sub

    <Fact>
    Public Sub LoginNeedsAnUploadedManufacturerAndTheRepresentativesPassword()
        Dim mfr = ReportsDb.NewName("M")
        Upload(mfr, 1, "Amlo 5", New Date(2025, 6, 1), 1, 1, 1, 1)
        Dim w = Visitor
        w.Get("DistributorPages/RepresentativeLogin.aspx?Mode=Month")
        ' Any uploaded manufacturer code serves as a user name. A wrong password and an unknown
        ' code give different messages.
        w.Post("txtUserName", mfr, "txtPassword", "secret", "btnLogin", "Login")
        Assert.Contains(">Invalid Password<", w.Html)
        w.Post("txtUserName", ReportsDb.NewName("M"), "txtPassword", "password", "btnLogin", "Login")
        Assert.Contains(">Invalid UserName - Manufacturer Not Found<", w.Html)

        ' without a representative's login the statement page sends to the login
        Dim other As New WebSession
        other.Get("DistributorPages/StockAndSalesStatement.aspx")
        Assert.Contains("DistributorPages/RepresentativeLogin.aspx?Mode=Month", other.Url)
    End Sub

    <Fact>
    Public Sub MonthWithoutFiguresSaysNoRecordsFound()
        Dim mfr = ReportsDb.NewName("M")
        ' Figures exist only for another month, so the requested month is empty.
        Upload(mfr, 1, "Amlo 5", New Date(2025, 6, 1), 1, 1, 1, 1)
        Dim w = Representative(mfr, "Month")
        w.Get("DistributorPages/ShowStockAndSalesStatementReport.aspx?Month=2025-02-01")
        Dim report = ReportsDb.Text(w.Html, "rptViewer")
        Assert.Contains("No Records Found", report)
        Assert.DoesNotContain("Amlo 5", report)
    End Sub

    ' The statement names the manufacturer that the representative logged in for.
    <Fact>
    Public Sub StatementNamesTheManufacturer()
        Dim mfr = ReportsDb.NewName("M")
        ' The statement takes the manufacturer's name from PNetMfr4SS, looked up by the code the
        ' representative logged in with.
        ReportsDb.Exec("PharmaNet", "INSERT INTO PNetMfr4SS (ManufacturerCode, ManufacturerName) VALUES (@p0, @p1)", mfr, "Pharma " & mfr)
        Upload(mfr, 1, "Amlo 5", New Date(2025, 6, 1), 1, 1, 1, 1)
        Dim w As New WebSession
        w.Get("DistributorPages/RepresentativeLogin.aspx?Mode=Month")
        w.Post("txtUserName", mfr, "txtPassword", "password", "btnLogin", "Login")
        w.Get("DistributorPages/ShowStockAndSalesStatementReport.aspx?Month=2025-06-01")
        Assert.Contains("Pharma " & mfr, ReportsDb.Text(w.Html, "rptViewer"))
    End Sub
End Class
