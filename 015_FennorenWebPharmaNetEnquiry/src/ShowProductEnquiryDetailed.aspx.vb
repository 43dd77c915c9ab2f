' Fills the supplier grid for one product. Supplier type and product code come from the query
' string, and district and customer code come from the session. A state code is chosen by the Flag
' parameter. UniversalProduct, opened on the session's connection and filtered to that product,
' supplies the rows.
Imports Fennoren.PNet
Imports System.Data.Common
Imports Fennoren.PNet.Data4Sql
Imports Fennoren.Web.PharmaNet

Public Class ShowProductEnquiryDetailed
    Inherits System.Web.UI.Page

    Private Con As DbConnection
    Private UP As UniversalProduct
    Dim SupplierType As String
    Dim Districtcode As Integer
    Dim ProductCode As Integer
    Dim CustomerCode As String
    Dim StateCode As Object

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Any exception is passed on, so the page shows the error instead of an empty grid.
        Try
            Con = Helper.GetConnectionFromSession
            SupplierType = Request.QueryString("SupplierType")
            ProductCode = CInt(Request.QueryString("ProductCode"))
            Districtcode = CInt(Session("Districtcode"))
            CustomerCode = CStr(Session("UniversalCustomerCode"))

            ' Flag "P" passes state code 2. Any other or missing flag passes a database null,
            ' which is why StateCode is an Object.
            If Request.QueryString("Flag") = "P" Then
                StateCode = 2
            Else
                StateCode = DBNull.Value
            End If

            UP = New UniversalProduct("ProductCode=" & ProductCode, Con)
            grdSuppliers.DataSource = UP.GetSuppliersType(Districtcode, SupplierType, CustomerCode, StateCode)
            grdSuppliers.DataBind()
        Catch ex As Exception
            Throw
        End Try

    End Sub

End Class
