Partial Public Class Test
    Inherits System.Web.UI.Page

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' A DistCode in the query string replaces both session values; otherwise the earlier
        ' session values are used.
        If Request.QueryString("DistCode") <> "" Then
            Session("DistCode") = Request.QueryString("DistCode")
            Session("DistAbbr") = Request.QueryString("DistAbbr")
        End If

        ' Only the code W0016 goes to IndexLeftNew; any other code, including none, goes to
        ' IndexLeft.
        If Session("DistCode") = "W0016" Then
            Response.Redirect("IndexLeftNew.aspx?DistCode=" & Session("DistCode") & "&DistAbbr=" & Session("DistAbbr"))
        Else
            Response.Redirect("IndexLeft.aspx?DistCode=" & Session("DistCode") & "&DistAbbr=" & Session("DistAbbr"))
        End If

    End Sub

End Class
