Imports System.Linq
Imports Xunit

' The statements, summaries, yearly figures and charts of a division of the distributor (021),
' from the product transactions uploaded into its database (ProductTrans, Products).
Public Class ReportsDistributorTests
    ''' <summary>
    ''' Shared by every test in the class; Distributor() and Executive() give the logged-in sessions
    ''' the pages need.
    ''' </summary>
    Private Shared ReadOnly Sessions As New ReportsSessions


    ''' <summary>A division with two products in June 2025 (the first also in May), and a product of
    ''' another division in June.</summary>
    Private Shared Function NewDivision(ByRef first As String, ByRef second As String) As String
        ' A fresh division number keeps other tests' rows out of this division's figures.
        Dim division = CStr(ReportsDb.NewNumber())
        Dim a = ReportsDb.NewNumber(), b = ReportsDb.NewNumber()
        first = ReportsDb.NewName("Alpha ")
        second = ReportsDb.NewName("Beta ")
        ' The figures after the month are, in order: opening, purchase, sale, sale value, closing
        ' and stock value, as the grid rows in StatementGridShowsTheDivisionsMonth show. May's
        ' sale of 7 reappears there as the previous month's sale.
        ReportsDb.NewProductMonth(a, first, division, New Date(2025, 5, 1), 20, 17, 7, 70, 30, 300)
        ReportsDb.NewProductMonth(a, first, division, New Date(2025, 6, 1), 30, 5, 10, 100.5, 25, 250)
        ReportsDb.NewProductMonth(b, second, division, New Date(2025, 6, 1), 8, 0, 2, 40, 6, 60)
        ' A product of another division in the same month, with a 999 sale value that no report
        ' may show.
        ReportsDb.NewProductMonth(ReportsDb.NewNumber(), "Other division", CStr(ReportsDb.NewNumber()), New Date(2025, 6, 1), 1, 1, 1, 999, 1, 1)
        Return division
    End Function

    ''' <summary>
    ''' Every report URL names distributor W0001 and division Cardio, plus one month or year key.
    ''' </summary>
    Private Shared Function Query(division As String, key As String, value As String) As String
        Return "?DCode=W0001&DName=Cardio&DivCode=" & division & "&" & key & "=" & value
    End Function

    <Fact>
    Public Sub StatementGridShowsTheDivisionsMonth()
        Dim first = "", second = ""
        Dim division = NewDivision(first, second)
        Dim d = Sessions.Distributor()
        ' The month is given month/day/year.
        d.Get("DistributorPages/ShowExecutiveGrid.aspx" & Query(division, "Month", "6/01/2025"))

        Dim rows = ReportsDb.GridRows(d.Html, "grvStockandSales")
        Assert.Equal("Product Name|Pack|Opening Stock|Purchase Qty|Prev Month Sale Qty|Sale Qty|Adjustment|Closing Stock|Sale Value|Stock Value", rows(0))
        ' opening, purchase, the sale of May, sale, adjustment, closing stock, sale value, stock value
        Assert.Equal(first & "|10x10|30|5|7|10|0|25|100.5|250", rows(1))
        ' The second product has no May row, so its previous month's sale is 0.
        Assert.Equal(second & "|10x10|8|0|0|2|0|6|40|60", rows(2))
        ' The totals row adds the value columns only: 100.5 + 40 = 140.50 and 250 + 60 = 310.00.
        Assert.Equal("||||||||140.50|310.00", rows.Last())
        Assert.DoesNotContain("Other division", d.Html)
        Assert.Contains("For the Month : Jun-2025<br/>Division : Cardio", d.Html)
    End Sub

    <Fact>
    Public Sub StatementReportShowsTheSuppliersPendingBills()
        Dim first = "", second = ""
        Dim division = NewDivision(first, second)
        Dim supplier = ReportsDb.NewName("S")
        ' The supplier code is set on every product of the division.
        ReportsDb.Exec("PNetDistributor", "UPDATE Products SET SupplierCode = @p0 WHERE DivisionCode = @p1", supplier, division)
        ' Two pending bills for that supplier: 1000 payable with 400 paid, and 50 paid in full.
        ReportsDb.Exec("PNetDistributor", "INSERT INTO SPendingPayments (TransactionNumber, TransactionDate, SeriesTransId, SeriesName, TransNo, InvoiceNo, " &
            "InvoiceDate, AmountPayable, AmountPaid, SupplierCode) VALUES (1, @p0, 1, @p1, 'T1', 'INV-77', @p0, 1000, 400, @p2), " &
            "(2, @p0, 1, @p1, 'T2', 'INV-78', @p0, 50, 50, @p2)", New Date(2025, 6, 5), supplier, supplier)
        Dim d = Sessions.Distributor()
        d.Get("DistributorPages/ShowExecutiveReport.aspx" & Query(division, "Month", "6/01/2025"))

        Dim report = ReportsDb.Text(d.Html, "rptViewer")
        Assert.Contains("Jun 2025", report)
        Assert.Contains(first, report)
        Assert.Contains(second, report)
        Assert.Contains("Supplier Pendings", report)
        ' Only the first bill remains, with 1000 - 400 = 600 pending. The fully paid bill is
        ' dropped and the total is 600.
        Assert.Contains("05/06/2025 INV-77 1000 400 600", report)
        Assert.DoesNotContain("INV-78", report)
        Assert.Contains("Total 600.00", report)
        Assert.Contains("140.50", report)
    End Sub

    <Fact>
    Public Sub SummaryPivotAddsUpTheDivisionsProducts()
        Dim first = "", second = ""
        Dim division = NewDivision(first, second)
        Dim d = Sessions.Distributor()
        d.Get("DistributorPages/ShowExecutiveSummaryPivot.aspx" & Query(division, "SMonth", "6/01/2025"))

        Dim pivot = ReportsDb.Text(d.Html, "pivotGrid")
        Assert.Contains("Product Pack Opening Stock Purchase Qty Sale Qty Closing Stock Sale Value Stock Value", pivot)
        Assert.Contains(first & " 10x10 30 5 10 25 100.5 250", pivot)
        ' Grand totals: opening 30 + 8 = 38, purchase 5 + 0 = 5, sale 10 + 2 = 12, closing 25 + 6
        ' = 31, sale value 140.5 and stock value 310.
        Assert.Contains("Grand Total 38 5 12 31 140.5 310", pivot)
    End Sub

    <Fact>
    Public Sub SummaryPivotIsSavedAsTextWithNothingAfterIt()
        Dim first = "", second = ""
        Dim division = NewDivision(first, second)
        Dim d = Sessions.Distributor()
        d.Get("DistributorPages/ShowExecutiveSummaryPivot.aspx" & Query(division, "SMonth", "6/01/2025"))
        ' Exports the pivot as text.
        d.Post("listExportFormat", "txt", "btnSave", "Save")
        Assert.Contains(first, d.Html)
        ' The saved text must carry no trailing NUL characters.
        Assert.DoesNotContain(CStr(ChrW(0)), d.Html)
    End Sub

    <Fact>
    Public Sub YearlyFiguresArePivotedByMonth()
        Dim first = "", second = ""
        Dim division = NewDivision(first, second)
        ' A row dated the April after the year starting in April, which must fall outside that
        ' year.
        ReportsDb.NewProductMonth(ReportsDb.NewNumber(), "Next year", division, New Date(2026, 4, 1), 1, 1, 1, 5, 1, 1)
        Dim d = Sessions.Distributor()
        d.Get("DistributorPages/ShowYearly.aspx" & Query(division, "Year", "04/01/2025"))

        Dim pivot = ReportsDb.Text(d.Html, "PivotGrid")
        Assert.Contains("Product 2025-05 2025-06 Grand Total", pivot)
        ' For the first product, each month gives sale quantity and value: May 7 and 70, June 10
        ' and 100.5, totals 17 and 170.5.
        Assert.Contains(first & " 7 70 10 100.5 17 170.5", pivot)
        ' June adds both products (12 and 140.5), and the totals add May: 19 and 210.5.
        Assert.Contains("Grand Total 7 70 12 140.5 19 210.5", pivot)
        Assert.DoesNotContain("Next year", pivot)
    End Sub

    <Fact>
    Public Sub ChartsShowTheMonthsQuantitiesAndValues()
        Dim first = "", second = ""
        Dim division = NewDivision(first, second)
        Dim d = Sessions.Distributor()
        d.Get("DistributorPages/BarChart.aspx?WCode=W0001&Type=0&DivName=Cardio&DivCode=" & division)
        ' series SaleQty, PurchaseQty, Stock: (quantity,value) of May, then June, of all the division's products
        Assert.Contains(">Division : Cardio<", d.Html)
        ' May's stock of 30 and 300, June's sale of 10 + 2 = 12 worth 140.5, and June's stock of
        ' 25 + 6 = 31 worth 310.
        Assert.Matches(">May 2025<.*>\(7,70\)<.*>\(17,170\)<.*>\(30,300\)<.*>Jun 2025<.*>\(12,140\.5\)<.*>\(5,50\)<.*>\(31,310\)<", d.Html)

        ' The product chart is addressed by product code, read back by name from the distributor
        ' database.
        Dim code = CInt(ReportsDb.Scalar("PNetDistributor", "SELECT ProductCode FROM Products WHERE ProductName = @p0", first))
        d.Get("DistributorPages/Chart.aspx?WCode=W0001&Type=1&PName=Alpha&PCode=" & code)
        Assert.Matches(">Jun 2025<.*>\(10,100\.5\)<.*>\(5,50\)<.*>\(25,250\)<", d.Html)
    End Sub

    <Fact>
    Public Sub ExecutiveLandingReportListsItsDivisions()
        Dim user = ReportsDb.NewName("l")
        Dim division = CStr(ReportsDb.NewNumber())
        ' Links the new executive to W0001 under the new Nephro division.
        ReportsDb.NewApprovedExecutive(user, division, "Nephro")
        Dim w = Sessions.Executive(user & "@demo", "rep")
        w.Get("DistributorPages/ExecutiveReport.aspx")
        Assert.Equal({"DistributorCode|DistributorName|DivisionCode|DivisionName", "W0001|Demo Distributors|" & division & "|Nephro"},
                     ReportsDb.GridRows(w.Html, "ExecutiveGrid"))
    End Sub

    <Fact>
    Public Sub MonthWithoutTransactionsSaysNoRecordsFound()
        Dim first = "", second = ""
        Dim division = NewDivision(first, second)
        Dim d = Sessions.Distributor()
        ' January has no transactions for this division.
        d.Get("DistributorPages/ShowExecutiveGrid.aspx" & Query(division, "Month", "1/01/2025"))
        Assert.Contains("<div id=""divNo"">No Records Found</div>", d.Html)
        Assert.Empty(ReportsDb.GridRows(d.Html, "grvStockandSales"))
    End Sub
End Class
