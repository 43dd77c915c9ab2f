' A page whose load handler and drug button handler contain no statements.
Imports Fennoren.PNet.Data4Sql
Imports System.Data.Common
Partial Public Class DrugUpdation
    Inherits System.Web.UI.Page


    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load


    End Sub

    Protected Sub btnDrugs_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnDrugs.Click

    End Sub
End Class
