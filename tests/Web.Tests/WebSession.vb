Imports System.Net
Imports System.Net.Http
Imports System.Text.RegularExpressions

<Assembly: Xunit.CollectionBehavior(DisableTestParallelization:=True)>  ' one site and database: the pages share sessions and rows

' A browser-like visit of the site that ./run.sh test serves (WEB_PORT, default 8080): cookies kept,
' redirects followed, and a form posted back with the hidden fields (view state) of the last page.
Public Class WebSession
    Public Shared ReadOnly Property Site As String = "http://127.0.0.1:" & If(Environment.GetEnvironmentVariable("WEB_PORT"), "8080") & "/StockAndSales/"
    Private ReadOnly Client As New HttpClient(New HttpClientHandler With {.CookieContainer = New CookieContainer()})
    Public Property Html As String = ""
    Public Property Url As String = ""
    Public Property Status As HttpStatusCode

    Public Function [Get](path As String) As String
        Return Send(New HttpRequestMessage(HttpMethod.Get, Site & path))
    End Function

    ''' <summary>Posts the form of the last page: its hidden fields, then the given fields (name, value, …).</summary>
    Public Function Post(ParamArray fields As String()) As String
        Dim form As New Dictionary(Of String, String)
        For Each m As Match In Regex.Matches(Html, "<input[^>]*type=""hidden""[^>]*>", RegexOptions.IgnoreCase)
            Dim name = Regex.Match(m.Value, "name=""([^""]*)""").Groups(1).Value
            If name <> "" Then form(name) = WebUtility.HtmlDecode(Regex.Match(m.Value, "value=""([^""]*)""").Groups(1).Value)
        Next
        For i = 0 To fields.Length - 2 Step 2
            form(fields(i)) = fields(i + 1)
        Next
        Dim action = WebUtility.HtmlDecode(Regex.Match(Html, "<form[^>]*action=""([^""]*)""", RegexOptions.IgnoreCase).Groups(1).Value)
        Dim target = New Uri(New Uri(Url), action).ToString()
        Return Send(New HttpRequestMessage(HttpMethod.Post, target) With {.Content = New FormUrlEncodedContent(form)})
    End Function

    Private Function Send(req As HttpRequestMessage) As String
        Dim resp = Client.SendAsync(req).Result
        Status = resp.StatusCode
        Url = resp.RequestMessage.RequestUri.ToString()
        Html = resp.Content.ReadAsStringAsync().Result
        Return Html
    End Function
End Class
