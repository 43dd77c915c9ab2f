Partial Public Class NewIndex
    Inherits System.Web.UI.Page

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try

            ' When the flag is present it is passed through as given, and session is not read at
            ' all.
            If Request.QueryString("IsNewExecutive") <> "" Then
                hdnNewExecutuive.Value = Request.QueryString("IsNewExecutive")

            Else
                ' Otherwise the client gets "False" and a pipe-joined
                ' Type|DistCode|DistAbbr|UserName string, for example 1|D01|ABC|REP@ABC. A missing
                ' session entry makes ToString throw, and the error is written into the response.
                hdnNewExecutuive.Value = False
                hdnValues.Value = Session("Type").ToString & "|" & Session("DistCode").ToString & "|" & Session("DistAbbr").ToString & "|" & Session("UserName").ToString.ToUpper
            End If
        Catch ex As Exception
            Response.Write(Helper.FormatErrorMessage(ex, ErrorMsgFormat.Html))
        End Try
    End Sub
End Class
