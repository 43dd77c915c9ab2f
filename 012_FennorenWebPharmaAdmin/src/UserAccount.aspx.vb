Imports System.Data.Common
Imports Fennoren.PNet
Imports Fennoren.PNet.Data4Sql
Imports System.Web.UI.WebControls
Partial Public Class UserAccount
    Inherits System.Web.UI.Page
    Private Con As DbConnection
    Private Trans As DbTransaction
    Private TblUser As PNetAdminUser
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If Not IsPostBack Then
            lblResult.Text = ""
        End If
    End Sub
    Private Sub Clear()
        txtUserName.Text = ""
        txtPassword.Text = ""
        txtPass.Text = ""
    End Sub
    Private Sub btnSubmit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSubmit.Click
        Try
            Con = Helper.GetConnectionFromSession
            ' The lookup matches on user name only; returning normally means the name is taken,
            ' while the not-found exception is the signal to insert.
            TblUser = New PNetAdminUser("UserName='" & txtUserName.Text.Replace("'", "''") & "'", Con)
            lblResult.Text = "User has already Exist"
            Clear()
        Catch ex As PNetAdminUserNotFoundException
            ' Level 1 is the code that ViewMembers displays as Basic.
            TblUser = New PNetAdminUser(Con)
            TblUser.UserName = txtUserName.Text
            TblUser.Password = Helper.Encrypt(txtPassword.Text)
            TblUser.AuthorityLevel = 1
            TblUser.Update()
            lblResult.Text = "User has been Added Successfully"
            Clear()
        Catch ex As Exception
            lblResult.Text = "User Updation Failed:" & ex.Message
        End Try
    End Sub

End Class
