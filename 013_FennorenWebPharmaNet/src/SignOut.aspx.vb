Imports System.Web

Partial Public Class SignOut
    Inherits System.Web.UI.Page

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Sends an empty session-id cookie so the browser stops presenting the old session.
        Response.Cookies.Add(New HttpCookie("ASP.NET_SessionId", ""))
        Session.Clear()
        Session.RemoveAll()
        Session.Abandon()
        Session.Contents.Clear()
        Try

            ' If DistCode is missing or empty, no redirect happens and an empty page is returned.
            If Not Request.QueryString("DistCode") Is Nothing And Request.QueryString("DistCode") <> "" Then
                ' Returns to the distributor login while keeping DistCode and DistAbbr in the
                ' query string.
                Response.Redirect("../DistributorPages/Login4StockNSales.aspx?DistCode=" & Request.QueryString("DistCode") & "&DistAbbr=" & Request.QueryString("DistAbbr"))
            End If

        Catch ex As Exception
            Throw ex
        End Try


    End Sub

End Class
