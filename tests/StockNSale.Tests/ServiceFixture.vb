Imports System.Net
Imports System.Xml

' The StockNSale service under xsp4 on 127.0.0.1:STOCKNSALE_PORT (default 8081). When nothing answers
' there, the fixture lays the service out (stubs/Xsp/layout-service.sh, which points web.config at
' DSHOP_DATASOURCE), patches Debian's xsp4 (stubs/Xsp/Patch, TlsShim: built with the solution), starts
' it, and stops it at the end.
Public Class ServiceFixture
    Implements IDisposable

    ''' <summary>
    ''' STOCKNSALE_PORT sets the port when present; Answers and every Soap call go to this address.
    ''' </summary>
    Public Shared ReadOnly Property Url As String =
        "http://127.0.0.1:" & If(Environment.GetEnvironmentVariable("STOCKNSALE_PORT"), "8081") & "/StockNSale.asmx"
    Private ReadOnly Xsp As Process
    Private ReadOnly Folder As String

    Public Sub New()
        ' A service already answering is used as it is: Xsp stays Nothing, so Dispose leaves that
        ' service running.
        If Answers() Then Return
        ' Climbs from the test binaries until a folder holds the solution file; the stub paths
        ' below are relative to that root.
        Dim dir = New DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)
        While Not File.Exists(Path.Combine(dir.FullName, "Fennoren.sln"))
            dir = dir.Parent
            If dir Is Nothing Then Throw New InvalidOperationException("the repository root was not found")
        End While
        Dim root = dir.FullName
        ' A fresh temporary folder per run for the laid-out site and the patched server, removed
        ' in Dispose.
        Folder = Path.Combine(Path.GetTempPath(), "stocknsale-" & Guid.NewGuid().ToString("N"))
        Dim site = Path.Combine(Folder, "site"), bin = Path.Combine(Folder, "xsp")
        Directory.CreateDirectory(bin)
        RunTool("bash", """" & Path.Combine(root, "stubs/Xsp/layout-service.sh") & """ """ & site & """")
        RunTool("mono", """" & Path.Combine(root, "stubs/Xsp/Patch/bin/Debug/XspPatch.exe") & """ /usr/lib/mono/4.5/xsp4.exe """ & bin & """")
        File.Copy(Path.Combine(root, "stubs/Xsp/TlsShim/bin/Debug/XspTlsShim.dll"), Path.Combine(bin, "XspTlsShim.dll"))
        Dim port = New Uri(Url).Port
        Dim psi As New ProcessStartInfo("mono", """" & Path.Combine(bin, "xsp4.exe") & """ --nonstop --address 127.0.0.1 --port " & port & " --root """ & site & """") With {
            .UseShellExecute = False, .WorkingDirectory = site, .RedirectStandardInput = True,
            .RedirectStandardOutput = True, .RedirectStandardError = True}
        ' MONO_PATH lets the runtime find the shim copied into bin, MONO_IOMAP lets Mono match
        ' paths regardless of case, and the stub folder goes first on PATH so its tools win over
        ' others of the same name.
        psi.EnvironmentVariables("MONO_PATH") = bin
        psi.EnvironmentVariables("MONO_IOMAP") = "all"
        psi.EnvironmentVariables("PATH") = Path.Combine(root, "stubs/Xsp") & ":" & Environment.GetEnvironmentVariable("PATH")
        Xsp = Process.Start(psi)
        ' Both redirected streams are drained asynchronously so a full pipe never stalls the
        ' server.
        Xsp.BeginOutputReadLine()
        Xsp.BeginErrorReadLine()
        ' Polls every half second for up to 90 seconds, failing at once if the server has exited.
        Dim until = Date.Now.AddSeconds(90)
        While Not Answers()
            If Xsp.HasExited OrElse Date.Now > until Then Throw New InvalidOperationException("xsp4 did not serve " & Url)
            Threading.Thread.Sleep(500)
        End While
    End Sub

    ' Whether the service answers HelloWorld.
    Private Shared Function Answers() As Boolean
        ' Only a WebException, such as a refused connection while the server starts, means no
        ' answer; a SOAP fault or bad XML still throws.
        Try
            Return Soap.Call("HelloWorld") = "Hello World"
        Catch ex As WebException
            Return False
        End Try
    End Function

    Private Shared Sub RunTool(file As String, args As String)
        Using p = Process.Start(New ProcessStartInfo(file, args) With {.UseShellExecute = False})
            p.WaitForExit()
            If p.ExitCode <> 0 Then Throw New InvalidOperationException(file & " " & args & " failed")
        End Using
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If Xsp Is Nothing Then Return
        ' Waiting up to 10 seconds after the kill lets the folder's files be released before the
        ' delete; an IOException there is ignored and the folder stays.
        If Not Xsp.HasExited Then Xsp.Kill()
        Xsp.WaitForExit(10000)
        Xsp.Dispose()
        Try
            Directory.Delete(Folder, True)
        Catch ex As IOException
        End Try
    End Sub
End Class

' A SOAP 1.1 call of a web method of the service, as a .NET web-service client makes it.
Public Class Soap
    Public Const Ns As String = "http://tempuri.org/"

    ''' <summary>Calls method with the given parameters (name, value, …) and returns its result; a SOAP
    ''' fault is thrown as a SoapFault with its faultstring.</summary>
    Public Shared Function [Call](method As String, ParamArray args As Object()) As String
        Dim body As New Text.StringBuilder()
        body.Append("<?xml version=""1.0"" encoding=""utf-8""?><soap:Envelope xmlns:soap=""http://schemas.xmlsoap.org/soap/envelope/""><soap:Body>")
        body.Append("<").Append(method).Append(" xmlns=""").Append(Ns).Append(""">")
        ' args alternates name and value; stopping at Length - 2 drops a trailing name with no
        ' value, so with 3 args only the first pair is sent.
        For i = 0 To args.Length - 2 Step 2
            Dim v = args(i + 1)
            ' Byte arrays go as base64 text, other values in the invariant culture, and all are
            ' escaped for XML.
            Dim text = If(TypeOf v Is Byte(), Convert.ToBase64String(CType(v, Byte())), Convert.ToString(v, Globalization.CultureInfo.InvariantCulture))
            body.Append("<").Append(args(i)).Append(">").Append(System.Security.SecurityElement.Escape(text)).Append("</").Append(args(i)).Append(">")
        Next
        body.Append("</").Append(method).Append("></soap:Body></soap:Envelope>")
        Dim req = CType(WebRequest.Create(ServiceFixture.Url), HttpWebRequest)
        req.Method = "POST"
        req.ContentType = "text/xml; charset=utf-8"
        ' SOAPAction is the namespace followed by the method name, in quotes.
        req.Headers.Add("SOAPAction", """" & Ns & method & """")
        req.Timeout = 120000
        Dim bytes = Text.Encoding.UTF8.GetBytes(body.ToString())
        Using s = req.GetRequestStream()
            s.Write(bytes, 0, bytes.Length)
        End Using
        Dim answer As String
        Try
            Using resp = req.GetResponse(), r As New StreamReader(resp.GetResponseStream())
                answer = r.ReadToEnd()
            End Using
        Catch ex As WebException When ex.Response IsNot Nothing AndAlso CType(ex.Response, HttpWebResponse).StatusCode = HttpStatusCode.InternalServerError
            ' A SOAP fault arrives with status 500, so that body is read like a normal answer;
            ' other HTTP errors are not caught.
            Using r As New StreamReader(ex.Response.GetResponseStream())
                answer = r.ReadToEnd()
            End Using
        End Try
        Dim doc As New XmlDocument()
        doc.LoadXml(answer)
        ' local-name() finds the Fault and result elements whatever prefix the envelope uses; a
        ' method with no result element returns Nothing.
        Dim fault = doc.SelectSingleNode("//*[local-name()='Fault']/faultstring")
        If fault IsNot Nothing Then Throw New SoapFault(fault.InnerText)
        Dim result = doc.SelectSingleNode("//*[local-name()='" & method & "Result']")
        Return If(result Is Nothing, Nothing, result.InnerText)
    End Function
End Class

''' <summary>
''' Thrown by Soap.Call with the fault's text as its message, so callers can tell a service fault
''' from a transport failure.
''' </summary>
Public Class SoapFault
    Inherits Exception
    Public Sub New(message As String)
        MyBase.New(message)
    End Sub
End Class
