Imports Fennoren.PNet.Data4Sql
Imports Fennoren.PNet.Business4Sql
Imports Fennoren.PNet
Imports Fennoren.Web.PharmaNet.Helper
Imports DevExpress.Web.ASPxGridView

Public Class ProductEnquiryBrief
    Inherits System.Web.UI.Page
    ''' <summary>
    ''' Con and UP are reassigned in every callback, so nothing carries over between callbacks.
    ''' </summary>
    Dim Con As System.Data.Common.DbConnection
    Dim UP As Fennoren.PNet.Data4Sql.UniversalProduct

    ''' <summary>
    ''' Builds a one-row table of name, unit and price for the product code sent by the client
    ''' callback.
    ''' </summary>
    Private Sub ASPxGridView1_CustomCallback(ByVal sender As Object, ByVal e As DevExpress.Web.ASPxGridView.ASPxGridViewCustomCallbackEventArgs) Handles ASPxGridView1.CustomCallback
        Dim DT As New DataTable

        Try
            DT.Columns.Add("ProductName")
            DT.Columns.Add("Unit")
            DT.Columns.Add("MRP")
            Con = GetConnectionFromSession()
            ' CInt turns the callback parameter into the filter, e.g. "42" becomes "ProductCode =
            ' 42"; non-numeric text throws, and the error is rethrown.
            UP = New UniversalProduct("ProductCode = " & CInt(e.Parameters.ToString), Con)
            ' Format "Fixed" gives two decimals, so an MRP of 12.5 shows as 12.50.
            DT.Rows.Add(UP.ProductName, UP.UnitDescription, Format(UP.MRP, "Fixed"))
            ASPxGridView1.DataSource = DT
            ASPxGridView1.DataBind()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Fills the second grid with whatever table GetDrugs returns for the raw parameter text.
    ''' </summary>
    Private Sub ASPxGridView2_CustomCallback(ByVal sender As Object, ByVal e As DevExpress.Web.ASPxGridView.ASPxGridViewCustomCallbackEventArgs) Handles ASPxGridView2.CustomCallback
        Try
            Con = GetConnectionFromSession()
            UP = New UniversalProduct(Con)
            Dim DT As DataTable

            DT = UP.GetDrugs(e.Parameters.ToString)
            ASPxGridView2.DataSource = DT
            ASPxGridView2.DataBind()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
End Class
