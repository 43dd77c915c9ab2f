Imports System.Data.SqlClient
Imports System.IO
Imports System.Net
Imports System.Net.Http
Imports System.Text

' What the order tests share: a file upload and a raw post in the visit's own session, the PharmaNet
' database (through the SQL Server stand-in on SQL_PORT), the members and products a test makes for
' itself, and the site folder the order files go to. (The site's e-mail goes to PortalSupport's SmtpSink.)

Partial Public Class WebSession
    ''' <summary>Posts the form of the last page as multipart/form-data: its hidden fields, the given fields and one file.</summary>
    Public Function UploadFile(fileField As String, fileName As String, fileText As String, ParamArray fields As String()) As String
        Dim content As New MultipartFormDataContent()
        Dim form As New Dictionary(Of String, String)
        For Each m As RegularExpressions.Match In RegularExpressions.Regex.Matches(Html, "<input[^>]*type=""hidden""[^>]*>", RegularExpressions.RegexOptions.IgnoreCase)
            Dim name = RegularExpressions.Regex.Match(m.Value, "name=""([^""]*)""").Groups(1).Value
            If name <> "" Then form(name) = WebUtility.HtmlDecode(RegularExpressions.Regex.Match(m.Value, "value=""([^""]*)""").Groups(1).Value)
        Next
        For i = 0 To fields.Length - 2 Step 2
            form(fields(i)) = fields(i + 1)
        Next
        For Each kv In form
            content.Add(New StringContent(kv.Value), kv.Key)
        Next
        content.Add(New ByteArrayContent(Encoding.ASCII.GetBytes(fileText)), fileField, fileName)
        Dim action = WebUtility.HtmlDecode(RegularExpressions.Regex.Match(Html, "<form[^>]*action=""([^""]*)""", RegularExpressions.RegexOptions.IgnoreCase).Groups(1).Value)
        Return Send(New HttpRequestMessage(HttpMethod.Post, New Uri(New Uri(Url), action).ToString()) With {.Content = content})
    End Function

    ''' <summary>Posts a body as it is (an order as XML) to a page of the site.</summary>
    Public Function PostXml(path As String, body As String) As String
        Return Send(New HttpRequestMessage(HttpMethod.Post, Site & path) With {.Content = New StringContent(body, Encoding.UTF8, "text/xml")})
    End Function
End Class

Public NotInheritable Class OrdersDb
    Private Shared ReadOnly Rnd As New Random()

    ''' <summary>A visit with the member (made by AddMember) logged in on the portal's login page.</summary>
    Public Shared Function LoggedIn(code As String) As WebSession
        Dim userName = code.ToLowerInvariant()
        Dim web As New WebSession
        web.Get("aspxpages/IndexNew.aspx")
        web.Post("txtUserName", userName, "txtPassword", Password, "ddlOptType", "0", "btnLogin", "Login")
        If web.Html.Contains("User Not Found") OrElse web.Html.Contains("Login Failed") Then Throw New InvalidOperationException("login of " & userName & " failed")
        Return web
    End Function

    Public Shared Function Open() As SqlConnection
        Dim con As New SqlConnection("Data Source=127.0.0.1," & If(Environment.GetEnvironmentVariable("SQL_PORT"), "1433") &
            ";Initial Catalog=PharmaNet;User ID=sa;Pooling=false;Password=" & If(Environment.GetEnvironmentVariable("DSHOP_SA_PASSWORD"), "YOUR_PASSWORD"))
        con.Open()
        Return con
    End Function

    ''' <summary>Runs a statement whose values are @p0, @p1, … in order.</summary>
    Public Shared Function Exec(sql As String, ParamArray values As Object()) As Integer
        Using con = Open(), cmd = Command(con, sql, values)
            Return cmd.ExecuteNonQuery()
        End Using
    End Function

    Public Shared Function Scalar(sql As String, ParamArray values As Object()) As Object
        Using con = Open(), cmd = Command(con, sql, values)
            Return cmd.ExecuteScalar()
        End Using
    End Function

    Public Shared Function Rows(sql As String, ParamArray values As Object()) As DataTable
        Using con = Open(), cmd = Command(con, sql, values), adapter As New SqlDataAdapter(cmd)
            Dim t As New DataTable
            adapter.Fill(t)
            Return t
        End Using
    End Function

    Private Shared Function Command(con As SqlConnection, sql As String, values As Object()) As SqlCommand
        Dim cmd As New SqlCommand(sql, con)
        For i = 0 To values.Length - 1
            cmd.Parameters.AddWithValue("@p" & i, If(values(i), DBNull.Value))
        Next
        Return cmd
    End Function

    ''' <summary>A code no other run uses: the prefix (R for a retailer, W for a wholesaler) and 8 characters.</summary>
    Public Shared Function NewCode(prefix As String) As String
        Return prefix & Guid.NewGuid().ToString("N").Substring(0, 8).ToUpperInvariant()
    End Function

    Public Shared Function NewNumber() As Integer
        SyncLock Rnd
            Return 100000000 + Rnd.Next(0, 900000000)
        End SyncLock
    End Function

    ''' <summary>The password of every member a test makes.</summary>
    Public Const Password As String = "secret"

    ''' <summary>A registered member who can log in (user name: its code in lower case; password: Password),
    ''' in the seeded city 1; type 1 retail, 2 wholesale.</summary>
    Public Shared Sub AddMember(code As String, name As String, customerType As Integer, email As String)
        Exec("INSERT INTO PNetRegister (UserName, Password, SubscriberName, CustomerType, UniversalCustomerCode, City, EmailId, IsActive, ApplicationDate, PlanType, OperatingSystem) VALUES (@p0, @p1, @p2, @p3, @p4, 1, @p5, 1, CURRENT_TIMESTAMP, 1, 1)",
             code.ToLowerInvariant(), Fennoren.Web.PharmaNet.Helper.Encrypt(Password), name, customerType, code, email)
        Exec("INSERT INTO PNetMembers (UserCode, UserName, Address1, AreaCode, CityCode, DistrictCode, StateCode, Email, CustomerType, LastOrderNumber) VALUES (@p0, @p1, 'Main Road', 1, 1, 1, 'TN', @p2, @p3, 0)",
             code, name, email, CStr(customerType))
    End Sub

    ''' <summary>A universal product, and the supplier's own product pointing at it (code, MRP, retailer price).</summary>
    Public Shared Sub AddProduct(universalCode As Integer, name As String, mrp As Double, Optional supplier As String = Nothing, Optional supplierProductCode As Integer = 0, Optional price As Double = 0)
        Exec("INSERT INTO UniversalProducts (ProductCode, ProductName, UnitDescription, MRP) VALUES (@p0, @p1, '10 tabs', @p2)", universalCode, name, mrp)
        If supplier IsNot Nothing Then
            Exec("INSERT INTO PNetProducts (UserCode, ProductCode, UniversalProductCode, ProductName, MRP, SalePrice) VALUES (@p0, @p1, @p2, @p3, @p4, @p5)",
                 supplier, supplierProductCode, universalCode, name, mrp, price)
        End If
    End Sub

    ''' <summary>The folder the site writes order files to: the DataPath the start script gives it
    ''' (&lt;run folder&gt;/site/App_Data/PNetData; RUN_DIR or the repository's .run).</summary>
    Public Shared Function DataPath() As String
        Dim run = Environment.GetEnvironmentVariable("RUN_DIR")
        If String.IsNullOrEmpty(run) Then
            Dim dir = New DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)
            While dir IsNot Nothing AndAlso Not File.Exists(Path.Combine(dir.FullName, "run.sh"))
                dir = dir.Parent
            End While
            run = Path.Combine(dir.FullName, ".run")
        End If
        Return Path.Combine(run, "site", "App_Data", "PNetData")
    End Function
End Class
