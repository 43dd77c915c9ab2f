' Shows recent products in a grid. The first request runs ssp_RecentProducts and stores the
' DataSet in the application Cache under "RecentProducts". Later requests bind the cached set
' without touching the database.
Imports System.Data
Imports System.Data.Common
Imports System.Configuration
Partial Public Class Home
    Inherits System.Web.UI.Page
    Dim Ds As DataSet = New DataSet

    Protected Sub Page_Load(sender As Object, e As EventArgs) Handles Me.Load
        Dim Con As DbConnection
        Dim Adp As DbDataAdapter
        Dim Cmd As DbCommand
        Try
            If Cache("RecentProducts") Is Nothing Then

                Con = Helper.GetConnection()
                Con.ConnectionString = ConfigurationManager.AppSettings("ConnectionString4SS")
                Con.Open()
                Cmd = Helper.GetCommand()
                Cmd.Connection = Con
                Cmd.CommandType = CommandType.StoredProcedure
                Cmd.CommandText = "ssp_RecentProducts"

                Adp = Helper.GetDataAdapter()
                Adp.SelectCommand = Cmd
                Adp.Fill(Ds)
                ' No expiry is given here, so the entry stays until the cache evicts it.
                Cache("RecentProducts") = Ds
            Else
                Ds = Cache("RecentProducts")
            End If
            ASPxGridView1.DataSource = Ds
            ASPxGridView1.DataBind()
        Catch ex As Exception
            Throw
        Finally
            ' On the cached path Con is never assigned, so no Close is attempted.
            If Con IsNot Nothing Then
                Con.Close()
            End If
        End Try
    End Sub
End Class
