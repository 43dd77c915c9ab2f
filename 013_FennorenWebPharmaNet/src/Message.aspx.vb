Partial Public Class Message
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Every request gets the same fixed maroon "Access Denied..." notice; nothing is read from
    ''' session.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Response.Write("<B><font color='Maroon'>Access Denied...</Font></B>")
    End Sub

End Class
