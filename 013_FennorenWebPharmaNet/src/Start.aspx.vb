' Redirects every visitor on load to the IndexNew page in aspxpages.
Partial Public Class Start
    Inherits System.Web.UI.Page

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Response.Redirect("aspxpages\IndexNew.aspx")
    End Sub
End Class
