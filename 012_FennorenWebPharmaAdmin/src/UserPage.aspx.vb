Imports System.Web.UI.WebControls
Partial Public Class UserPage
    Inherits System.Web.UI.Page
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' UserName is stored upper-cased at login; if absent, only the greeting shows.
        lblUser.Text = "WELCOME  " & Session("UserName")
    End Sub

End Class
