Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Data.Common
Imports System.Data.SqlClient
Imports Fennoren
Imports Fennoren.PNet
Imports Fennoren.PNet.Data4Sql
Imports System.Configuration

''' <summary>
''' Logs a representative in by treating the user name as a manufacturer code, which is looked up
''' with a quoted SQL condition on an opened connection. The password is checked against one shared
''' value from app settings. On success, the code and the manufacturer's name go into session, and
''' the browser is sent to a statement page chosen by the Mode query value. The connection is opened
''' per click and closed in Finally.
''' </summary>
Public Class RepresentativeLogin
    Inherits System.Web.UI.Page
    Private Con As DbConnection
    Private PNetMfr As PNetManufacturerwiseStockAndSale
    Private Mfr4SS As PNetMfr4SS
    Private Cdn As String
    ''' <summary>
    ''' Re-read from the query string on every load, so it is set before the login click handler
    ''' runs.
    ''' </summary>
    Private Mode As String

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            txtUserName.Focus()
            Mode = Request.QueryString("Mode")
        Catch ex As Exception
            lblErrorMsg.InnerText = ex.Message
        End Try
    End Sub

    Protected Sub btnLogin_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnLogin.Click
        Try
            Con = Helper.GetConnection
            Con.ConnectionString = ConfigurationManager.AppSettings("ConnectionString4SS")
            Con.Open()
            ' Single quotes are doubled, so O'Neil becomes O''Neil and stays inside the string
            ' literal.
            Cdn = "ManufacturerCode='" & Replace(txtUserName.Value, "'", "''") & "'"
            ' The constructor signals a missing code by throwing, so control never reaches the
            ' password check for an unknown name.
            PNetMfr = New PNetManufacturerwiseStockAndSale(Cdn, Con)
            If txtPassword.Value <> ConfigurationManager.AppSettings("RepresentativePassword") Then
                lblErrorMsg.InnerText = "Invalid Password"
                txtPassword.Focus()
                Exit Sub
            End If
            Session("RepMfrCode") = txtUserName.Value
            ' Reuses Cdn and the still-open Con, so it must run before Finally closes the
            ' connection.
            GetRepMfrName()
            RedirectPage(Mode)
        Catch ex As Fennoren.PNet.PNetManufacturerwiseStockAndSaleOverflowException
            If txtPassword.Value <> ConfigurationManager.AppSettings("RepresentativePassword") Then
                lblErrorMsg.InnerText = "Invalid Password"
                txtPassword.Focus()
                Exit Sub
            End If
            Session("RepMfrCode") = txtUserName.Value
            GetRepMfrName()
            RedirectPage(Mode)
        Catch ex As Fennoren.PNet.PNetManufacturerwiseStockAndSaleNotFoundException
            lblErrorMsg.InnerText = "Invalid UserName - Manufacturer Not Found"
            txtUserName.Focus()
        Catch ex As Fennoren.PNet.PNetMfr4SSNotFoundException
            RedirectPage(Mode)
        Catch ex As Fennoren.PNet.PNetMfr4SSOverflowException
            RedirectPage(Mode)
        Catch ex As Exception
            lblErrorMsg.InnerText = ex.Message
        Finally
            If Not Con Is Nothing Then
                Con.Close()
            End If
        End Try
    End Sub

    Private Sub RedirectPage(ByVal Mode As String)
        Try
            Select Case Mode
                Case "Month"
                    Response.Redirect("StockAndSalesStatement.aspx")
                Case "Product"
                    Response.Redirect("StockAndSalesStatementProductwise.aspx")
                ' A missing or unknown Mode redirects nowhere, and the user stays on this page.
                Case Else

            End Select
        Catch ex As Exception
            lblErrorMsg.InnerText = ex.Message
        End Try
    End Sub

    Private Sub GetRepMfrName()
        ' Removing the old name first means a failed lookup leaves no name from an earlier login.
        ' Errors are swallowed, so login still succeeds without a name.
        Session.Remove("RepMfrName")
        Try
            Mfr4SS = New PNetMfr4SS(Cdn, Con)
            Session("RepMfrName") = Mfr4SS.ManufacturerName
        Catch ex As Exception

        End Try
    End Sub
End Class
