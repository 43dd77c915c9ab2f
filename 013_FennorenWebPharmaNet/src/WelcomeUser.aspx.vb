Imports System.Data.Common
Imports Fennoren.PNet

Partial Class WelcomeUser
    Inherits System.Web.UI.Page

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        Try
            ' The connection is chosen by the session's "ConnectionKey" and disposed by Using. The
            ' "Website" option is read before the session check.
            Using conn As DbConnection = Helper.GetWSalConnection(CStr(Session("ConnectionKey")))
            conn.Open()
            Dim MesType As String = Helper.GetOptionParamValue("Website", conn, Nothing)
            ' Without a session DistCode the user is sent to the expiry page. Otherwise the hidden
            ' field gets the query string's DistCode and DistAbbr joined by "|".
            If Session("DistCode") = Nothing Then
                Response.Redirect("../aspxpages/SessionExpire.aspx")
            Else
                hdnDistributor.Value = Request.QueryString("DistCode") & "|" & Request.QueryString("DistAbbr")
            End If
            End Using
        Catch ex As Exception
            'do nothing
        End Try

    End Sub
End Class
