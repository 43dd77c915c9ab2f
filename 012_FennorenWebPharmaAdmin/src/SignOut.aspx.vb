Imports System.Data.Common
Imports Fennoren.PNet
Imports Fennoren.PNet.Data4Sql
Imports System.Web.UI.WebControls
Partial Public Class SignOut
    Inherits System.Web.UI.Page
    Private Con As DbConnection
    Private TblUser As PNetAdminUser
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If Not IsPostBack Then
            ' Abandoning the session on the first request clears the stored UserName, so opening
            ' this page logs the user out; postbacks from the login button skip this.
            Session.Abandon()
            lblResult.Text = ""
        End If
    End Sub
    Private Sub Clear()
        txtUserName.Text = ""
        txtPassword.Text = ""
    End Sub
    Private Sub btnLogin_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnLogin.Click

        Try
            Con = Helper.GetConnectionFromSession
            ' The password is encrypted before matching, so it is compared in stored form; single
            ' quotes are doubled to stay inside each literal, and no match surfaces as the
            ' not-found exception below.
            TblUser = New PNetAdminUser("UserName='" & txtUserName.Text.Replace("'", "''") & "' AND Password='" & Helper.Encrypt(txtPassword.Text).Replace("'", "''") & "'", Con)
            Session("UserName") = txtUserName.Text.ToUpper
            Server.Transfer("../htmlpages/Admin.htm")
            Clear()
        Catch ex As PNetAdminUserNotFoundException
            lblResult.Text = "Incorrect UserName and Password"
            Clear()
        Catch ex As Exception When Not TypeOf ex Is System.Threading.ThreadAbortException
            lblResult.Text = "Login Failed:" & ex.Message
        End Try
    End Sub


End Class
