' Sends a visitor's message by SMTP through a mail server on the local machine, then shows either
' a success text or the exception message in lblResult.
Imports Fennoren.PNet.Data4Sql
Imports System.Data.Common

Partial Public Class ContactUs
    Inherits System.Web.UI.Page

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If Not IsPostBack Then
            lblResult.Text = ""
        End If
    End Sub
    Private Sub Clear()
        txtMailid.Text = ""
        txtName.Text = ""
        txtComments.Text = ""
    End Sub
    Protected Sub btnSubmit_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSubmit.Click
        Try
            lblResult.Text = ""

            Using SmtpClient As New System.Net.Mail.SmtpClient()
            SmtpClient.Host = "127.0.0.1"

            ' The visitor's typed address is the sender, the name field becomes the subject and
            ' the comments become the body, all passed to Send unchanged.
            SmtpClient.Send(txtMailid.Text, "info@pharmacontact.example", txtName.Text, txtComments.Text)
            End Using

            lblResult.Text = "Your Message has been sent successfully"

            ' The fields are cleared only after a successful send, so a failed send leaves the
            ' visitor's input in place to retry.
            Clear()

        Catch ex As Exception
            lblResult.Text = ex.Message
        End Try

    End Sub

End Class
