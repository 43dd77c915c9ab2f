' Sends sessions whose RepMfrCode is empty or missing to the representative login in Product mode
' on load, and writes any exception's message into the response.
Partial Public Class StockAndSalesStatementProductwise
    Inherits System.Web.UI.Page

    Protected Sub Page_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            If Session("RepMfrCode") = "" Then
                Response.Redirect("RepresentativeLogin.aspx?Mode=Product")
            End If


        Catch exp As Exception
            Response.Write(exp.Message)
        End Try
    End Sub

End Class
