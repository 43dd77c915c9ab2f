Imports Fennoren.PNet.Data4Sql
Imports Fennoren.PNet.Business4Sql
Imports Fennoren.PNet
Imports Fennoren.Web.PharmaNet.Helper

Public Class ProductEnquiryDetailed
    Inherits System.Web.UI.Page
    ''' <summary>
    ''' Con, UP, M and D are overwritten by each callback and hold no state between callbacks.
    ''' </summary>
    Dim Con As System.Data.Common.DbConnection
    Dim UP As Fennoren.PNet.Data4Sql.UniversalProduct
    Dim M As Fennoren.PNet.Data4Sql.PNetManufacturer
    Dim D As Fennoren.PNet.Data4Sql.PNetDivision

    ''' <summary>
    ''' Same product summary as the brief page: the parameter must be a product code CInt can
    ''' convert, e.g. "42" filters on ProductCode = 42.
    ''' </summary>
    Private Sub ASPxGridView1_CustomCallback(ByVal sender As Object, ByVal e As DevExpress.Web.ASPxGridView.ASPxGridViewCustomCallbackEventArgs) Handles ASPxGridView1.CustomCallback
        Dim DT As New DataTable

        Try
            DT.Columns.Add("ProductName")
            DT.Columns.Add("Unit")
            DT.Columns.Add("MRP")
            Con = GetConnectionFromSession()
            UP = New UniversalProduct("ProductCode = " & CInt(e.Parameters.ToString), Con)
            DT.Rows.Add(UP.ProductName, UP.UnitDescription, Format(UP.MRP, "Fixed"))
            ASPxGridView1.DataSource = DT
            ASPxGridView1.DataBind()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Looks up the product again by code, then resolves its manufacturer and division codes to
    ''' names for a single-row table.
    ''' </summary>
    Private Sub ASPxGridView2_CustomCallback(ByVal sender As Object, ByVal e As DevExpress.Web.ASPxGridView.ASPxGridViewCustomCallbackEventArgs) Handles ASPxGridView2.CustomCallback
        Dim DT As New DataTable
        Dim MN As String
        Dim DN As String

        Try
            DT.Columns.Add("ManufacturerName")
            DT.Columns.Add("DivisionName")
            Con = GetConnectionFromSession()
            UP = New UniversalProduct("ProductCode = " & CInt(e.Parameters.ToString), Con)
            Try
                ' Single quotes in the code are doubled so the value stays one SQL string literal;
                ' a failed lookup only blanks the name.
                M = New PNetManufacturer("ManufacturerCode = '" & Replace(UP.ManufacturerCode, "'", "''") & "'", Con)
                MN = M.ManuFacturerName
            Catch ex As Exception
                MN = ""
            End Try
            Try
                ' Handled apart from the manufacturer lookup, so one failing lookup does not hide
                ' the other name.
                D = New PNetDivision("DivisionCode = '" & Replace(UP.DivisionCode, "'", "''") & "'", Con)
                DN = D.DivisionName
            Catch ex As Exception
                DN = ""
            End Try
            DT.Rows.Add(MN, DN)
            ASPxGridView2.DataSource = DT
            ASPxGridView2.DataBind()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Fills the third grid from GetDrugs using the raw parameter text.
    ''' </summary>
    Private Sub ASPxGridView3_CustomCallback(ByVal sender As Object, ByVal e As DevExpress.Web.ASPxGridView.ASPxGridViewCustomCallbackEventArgs) Handles ASPxGridView3.CustomCallback
        Try
            Con = GetConnectionFromSession()
            UP = New UniversalProduct(Con)
            Dim DT As DataTable

            DT = UP.GetDrugs(e.Parameters.ToString)
            ASPxGridView3.DataSource = DT
            ASPxGridView3.DataBind()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Copies the Flag query value into a hidden field so it reaches the client in the rendered
        ' page.
        hdnMessage.Value = Request.QueryString("Flag")
    End Sub
End Class
