Imports System.Data.SqlClient
Imports System.Linq
Imports System.Net
Imports System.Text.RegularExpressions

' Test data for the distributor and executive pages, written where the site reads it: the
' central database PharmaNet and the distributor's PNetDistributor (db/distributor.sql: W0001,
' executives log in as name@demo), both through the SQL Server stand-in on 127.0.0.1,$SQL_PORT.
' Every test makes its own codes, so tests may run side by side and on a database that keeps rows.
Public Module ReportsDb
    Private ReadOnly Rnd As New Random()

    Public Function Open(catalog As String) As SqlConnection
        Dim con As New SqlConnection("Data Source=127.0.0.1," & If(Environment.GetEnvironmentVariable("SQL_PORT"), "1433") &
            ";Initial Catalog=" & catalog & ";User ID=sa;Pooling=false;Password=" &
            If(Environment.GetEnvironmentVariable("DSHOP_SA_PASSWORD"), "YOUR_PASSWORD"))
        con.Open()
        Return con
    End Function

    Private Function Command(con As SqlConnection, sql As String, values As Object()) As SqlCommand
        Dim cmd As New SqlCommand(sql, con)
        For i = 0 To values.Length - 1
            cmd.Parameters.AddWithValue("@p" & i, If(values(i), DBNull.Value))
        Next
        Return cmd
    End Function

    ''' <summary>Runs sql on catalog with its values as @p0, @p1, ….</summary>
    Public Sub Exec(catalog As String, sql As String, ParamArray values As Object())
        Using con = Open(catalog), cmd = Command(con, sql, values)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>The first column of the first row, or Nothing.</summary>
    Public Function Scalar(catalog As String, sql As String, ParamArray values As Object()) As Object
        Using con = Open(catalog), cmd = Command(con, sql, values)
            Dim v = cmd.ExecuteScalar()
            Return If(TypeOf v Is DBNull, Nothing, v)
        End Using
    End Function

    ''' <summary>A number no other test uses (product codes, executive ids; division codes are numbers).</summary>
    Public Function NewNumber() As Integer
        SyncLock Rnd
            Return Rnd.Next(100000000, 999999999)
        End SyncLock
    End Function

    Public Function NewName(prefix As String) As String
        Return prefix & Guid.NewGuid().ToString("N").Substring(0, 8)
    End Function

    ''' <summary>An executive of W0001 (user name@DEMO, password rep), approved for the division.</summary>
    Public Function NewApprovedExecutive(user As String, divisionCode As String, divisionName As String) As Integer
        Dim id = NewNumber()
        Exec("PharmaNet", "INSERT INTO ExecutiveRegister (ExecutiveID, Name, CompanyName, UserID, Password, RegisteredOn, IsActive) " &
             "VALUES (@p0, @p1, 'Test Pharma', @p2, @p3, @p4, 1)", id, "Exec " & user, user & "@DEMO", Fennoren.Web.PharmaNet.Helper.Encrypt("rep"), Date.Now)
        Exec("PharmaNet", "INSERT INTO ExecutiveDistributorLink (ExecutiveID, DistributorCode, RequestedOn, IsApproved, ApprovedOn, DivisionCode) " &
             "VALUES (@p0, 'W0001', @p1, 1, @p1, @p2)", id, Date.Now, divisionCode)
        Exec("PharmaNet", "INSERT INTO ExecutiveDistributorLinkApproved (ExecutiveID, DistributorCode, RequestedOn, IsApproved, ApprovedOn, DivisionCode, DivisionName, ModifiedOn) " &
             "VALUES (@p0, 'W0001', @p1, 1, @p1, @p2, @p3, @p1)", id, Date.Now, divisionCode, divisionName)
        Return id
    End Function

    ''' <summary>A product of the distributor's division with its month figures in ProductTrans
    ''' (opening, purchase, sale quantity and value, closing stock and its value).</summary>
    Public Sub NewProductMonth(code As Integer, name As String, divisionCode As String, month As Date,
                               opening As Double, purchase As Double, sale As Double, saleValue As Double,
                               closing As Double, stockValue As Double)
        If Scalar("PNetDistributor", "SELECT COUNT(*) FROM Products WHERE ProductCode = @p0", code).ToString() = "0" Then
            Exec("PNetDistributor", "INSERT INTO Products (ProductCode, ProductName, DivisionCode, PackageInformation) VALUES (@p0, @p1, @p2, '10x10')",
                 code, name, divisionCode)
        End If
        Exec("PNetDistributor", "INSERT INTO ProductTrans (ProductCode, MonthOfStatistics, OpeningStock, PurchaseQuantity, PurchaseValue, " &
             "SaleQuantity, SaleValue, AdjustmentQuantity, StockInHand, StockValueAtCostPrice, OpeningStockValue, PendingPOQuantity, LastBillDate) " &
             "VALUES (@p0, @p1, @p2, @p3, @p3 * 10, @p4, @p5, 0, @p6, @p7, @p2 * 10, 0, @p1)",
             code, month, opening, purchase, sale, saleValue, closing, stockValue)
    End Sub

    ''' <summary>The value of an input of the page by its id.</summary>
    Public Function Field(html As String, id As String) As String
        Dim tag = Regex.Match(html, "<input[^>]*id=""" & Regex.Escape(id) & """[^>]*>").Value
        Return WebUtility.HtmlDecode(Regex.Match(tag, "value=""([^""]*)""").Groups(1).Value)
    End Function

    ''' <summary>The text of the page's element by its id (tags dropped, spaces joined).</summary>
    Public Function Text(html As String, id As String) As String
        Dim start = html.IndexOf("id=""" & id & """", StringComparison.Ordinal)
        If start < 0 Then Return ""
        Dim body = html.Substring(start)
        body = Regex.Replace(body, "<script.*?</script>", " ", RegexOptions.Singleline)
        Return Regex.Replace(WebUtility.HtmlDecode(Regex.Replace(body, "<[^>]+>", " ")), "\s+", " ")
    End Function

    ''' <summary>The rows of a grid of the page (by the grid's id) as their cell texts joined by "|".</summary>
    Public Function GridRows(html As String, gridId As String) As List(Of String)
        Dim table = Regex.Match(html, "id=""" & Regex.Escape(gridId) & "_grid"".*?</table>", RegexOptions.Singleline).Value
        Return Regex.Matches(table, "<tr[^>]*>(.*?)</tr>", RegexOptions.Singleline).Cast(Of Match)().
            Select(Function(r) String.Join("|", Regex.Matches(r.Groups(1).Value, "<t[dh][^>]*>(.*?)</t[dh]>", RegexOptions.Singleline).Cast(Of Match)().
                Select(Function(c) WebUtility.HtmlDecode(Regex.Replace(c.Groups(1).Value, "<[^>]+>", "")).Trim()))).ToList()
    End Function
End Module

' Every session of the site holds a database connection for as long as it lives (021 Global.asax), so
' a test class keeps one browser session for the distributor and one for everyone else, and logs in
' again in it; xunit runs the tests of one class one after the other.
Public Class ReportsSessions
    Private ReadOnly DistributorSession As New WebSession
    Public ReadOnly Property Other As New WebSession

    Public Shared Function LogIn(w As WebSession, user As String, password As String, type As String) As WebSession
        w.Get("DistributorPages/Login4StockNSales.aspx")
        w.Post("txtUserName", user, "txtPassword", password, "ddlOptType", type, "btnOK.x", "4", "btnOK.y", "4")
        Return w
    End Function

    ''' <summary>The distributor W0001 logged in (member demo, password demo, db/pnet-portal.sql).</summary>
    Public Function Distributor() As WebSession
        Return LogIn(DistributorSession, "demo", "demo", "0")
    End Function

    ''' <summary>An executive of W0001 logged in (or refused) in the other session.</summary>
    Public Function Executive(user As String, password As String) As WebSession
        Return LogIn(Other, user, password, "1")
    End Function
End Class
