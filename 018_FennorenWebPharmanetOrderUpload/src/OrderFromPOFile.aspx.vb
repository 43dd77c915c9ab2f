Imports System.IO


Partial Public Class OrderFromPOFile
    Inherits System.Web.UI.Page

    Protected Sub btnUpload_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnUpload.Click
        Try
            If filebrowser.PostedFile IsNot Nothing Then
                ' An upload is accepted only when the posted file has content and its extension is
                ' not on the blocked list; an empty or blocked file gets the red error message
                ' instead.
                If filebrowser.PostedFile.ContentLength <> 0 AndAlso Not IsServerExecutable(filebrowser.FileName) Then
                    Dim strFileName As String = filebrowser.FileName
                    ' Keeps the client-side file name in the hidden field so it travels back with
                    ' the form.
                    hdnFileName.Value = strFileName

                    If Not My.Computer.FileSystem.DirectoryExists(Server.MapPath("") + "\Data") Then
                        My.Computer.FileSystem.CreateDirectory(Server.MapPath("") + "\Data")
                    End If

                    ' The stored name is the session's customer code, an underscore, then the
                    ' client name, so customer code R123 uploading po.csv writes Data\R123_po.csv.
                    filebrowser.PostedFile.SaveAs(Server.MapPath("") + "\Data\" & Session("UniversalCustomerCode") & "_" & strFileName)

                    lblUploadErr.Text = "Uploaded Successfully"
                    lblUploadErr.ForeColor = Drawing.Color.Green
                Else
                    lblUploadErr.Text = "Browse Correct File"
                    lblUploadErr.ForeColor = Drawing.Color.Red
                End If

            End If
        Catch ex As Exception
            ' Any failure while checking or saving is shown as its message in the label.
            lblUploadErr.Text = ex.Message
            lblUploadErr.ForeColor = Drawing.Color.Red
        End Try
    End Sub

    Private Function IsServerExecutable(ByVal fileName As String) As Boolean
        Dim blocked As String() = {".aspx", ".asp", ".asa", ".ascx", ".ashx", ".asmx", ".asax", ".axd", ".cdx", ".cer", ".config", ".cshtml", ".vbhtml", ".master", ".svc", ".soap", ".rem", ".shtml", ".shtm", ".stm", ".idc", ".php", ".exe", ".dll", ".bat", ".cmd"}
        ' Trailing dots and spaces are trimmed first, so "order.aspx. " still yields ".aspx".
        ' Lower-casing lets ".ASPX" match too.
        Dim ext As String = Path.GetExtension(fileName.TrimEnd("."c, " "c)).ToLowerInvariant()
        ' A name without an extension gives an empty string, which is not in the list, so it
        ' passes.
        Return Array.IndexOf(blocked, ext) >= 0
    End Function

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            If Session("UserName") = "" Then
                Response.Redirect("../htmlpages/LoginRequest.htm")
            End If

            ' Only customer codes starting with "R" may stay on this page.
            If Left(Session("UniversalCustomerCode"), 1) <> "R" Then
                Response.Redirect("../htmlpages/LoginRequest.htm?t1=W")
            End If

        Catch ex As Exception
            Response.Write(ex.Message)
        End Try
    End Sub

End Class
