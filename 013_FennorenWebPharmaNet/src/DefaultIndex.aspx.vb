Imports Fennoren

''' <summary>
''' Sends the browser to a per-connection index page in the parent frame, falling back to the
''' default index on any failure.
''' </summary>
Public Class DefaultIndex
    Inherits System.Web.UI.Page

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim SourcePath, orderType As String
        Dim myWebRequest As System.Net.WebRequest
        Dim myWebResponse As System.Net.WebResponse
        orderType = "2"
        Dim connectionKeys() As String
        ' The session ConnectionKey is split on "." and only the first segment names the index
        ' folder, so "abc.2" uses folder "abc"; a missing key becomes an empty string and a single
        ' empty segment.
        connectionKeys = Convert.ToString(Session("ConnectionKey")).Split(".")
        Dim ConnectionKey As String = connectionKeys(0)
        Dim dbConnection As System.Data.Common.DbConnection = Nothing
        Try
            dbConnection = Helper.GetWSalConnection(Session("ConnectionKey"))
            dbConnection.Open()
            ' The default "2" is replaced by the WebOrderType option, which is later passed as the
            ' q query parameter.
            orderType = Helper.GetOptionParamValue("WebOrderType", dbConnection, Nothing)
            SourcePath = Server.MapPath("../IndexPages/" & connectionKeys(0) & "/Index.htm")
            myWebRequest = System.Net.WebRequest.Create(SourcePath)
            ' Requesting the mapped file path works as an existence check: if Index.htm is absent,
            ' GetResponse throws a WebException and the default index is opened.
            myWebResponse = myWebRequest.GetResponse()
            myWebResponse.Close()
            If Not (ConnectionKey = Nothing) OrElse Not (ConnectionKey = "") Then
                Response.Write("<Script>window.open('../IndexPages/" & connectionKeys(0) & "/Index.htm" & "?q=" & orderType & "', '_parent');</Script>")
            Else
                Response.Write("<Script>window.open('../IndexPages/Default/Index.htm', '_parent');</Script>")
            End If
        Catch ex As System.Net.WebException
            Response.Write("<Script>window.open('../IndexPages/Default/Index.htm', '_parent');</Script>")
        Catch ex As System.Exception
            ' Any other error, such as a failed connection, also falls back to the default index.
            Response.Write("<Script>window.open('../IndexPages/Default/Index.htm', '_parent');</Script>")
        Finally
            ' Closing here releases the connection whether or not a page was found.
            If Not (dbConnection Is Nothing) Then dbConnection.Close()
        End Try
    End Sub

End Class
