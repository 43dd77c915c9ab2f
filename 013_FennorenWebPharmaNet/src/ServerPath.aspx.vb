Imports System.Data.Common
Imports Fennoren.PNet
Imports Fennoren.PNet.Data4Sql
Imports System.configuration
Partial Public Class ServerPath
    Inherits System.Web.UI.Page

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Writes the physical server folder that maps to this page's virtual directory as the
        ' response.
        Response.Write(Server.MapPath(""))
    End Sub

End Class
