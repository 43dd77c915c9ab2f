' Lets a signed-in representative pick a statement month: without a RepMfrCode in session it
' redirects to RepresentativeLogin.aspx with Mode=Month, otherwise it fills ddlMonth with 1 to 12
' and ddlYear with the current year back to ten years earlier (11 entries), preselecting today's
' month and year.
Partial Public Class StockAndSalesStatement
    Inherits System.Web.UI.Page

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            If Session("RepMfrCode") = "" Then
                Response.Redirect("RepresentativeLogin.aspx?Mode=Month")
            End If

            Dim i As Integer

            ' Fill Month control
            For i = 1 To 12
                Me.ddlMonth.Items.Add(i)
            Next
            ' Fill Year control
            For i = Today.Year To Today.Year - 10 Step -1
                Me.ddlYear.Items.Add(i)
            Next
            ' Set Current Month and Year
            Me.ddlMonth.Value = Today.Month
            Me.ddlYear.Value = Today.Year

        Catch ex As Exception
            Response.Write(ex.Message)
        End Try
    End Sub

End Class
