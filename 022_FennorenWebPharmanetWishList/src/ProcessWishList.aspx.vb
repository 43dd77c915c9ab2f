Imports Fennoren.PNet
Imports Fennoren.Web.Help

Imports DevExpress.Web

Public Class ProcessWishList
    Inherits System.Web.UI.Page
    ''' <summary>
    ''' Page_Load sets these fields and BindGrid reads them. Every branch that calls BindGrid
    ''' assigns WL first, so the grid always has an object to query.
    ''' </summary>
    Dim Con As System.Data.Common.DbConnection
    Dim WL As Fennoren.PNet.Data4Sql.PNetWishListProduct
    Dim SupCode, ProdCode, ProdName As String

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            Me.hdnMsg.Value = ""
            SupCode = Request.QueryString("SupCode")
            ProdCode = Request.QueryString("ProdCode")
            ProdName = Request.QueryString("ProdName")
            Con = Helper.GetConnectionFromSession
            ' With no product code, the page only shows the customer's current list for the
            ' supplier.
            If ProdCode Is Nothing Or ProdCode = "" Then
                WL = New PNet.Data4Sql.PNetWishListProduct(Con)
                BindGrid()
            Else
                Try
                    Dim Str4Where As String
                    ' A CInt failure on a non-numeric code is caught by the general handler below.
                    ' For example, SupCode AB'C and ProdCode 12 give SupplierCode='AB''C' And
                    ' ProductCode=12.
                    Str4Where = "CustomerCode='" & Session("UniversalCustomerCode") & "'" & " And SupplierCode='" & Replace(SupCode, "'", "''") & "'" & " And ProductCode=" & CInt(ProdCode)
                    ' Loading with a where clause succeeds only if a matching row exists, so
                    ' getting past this line means the product is a duplicate.
                    WL = New PNet.Data4Sql.PNetWishListProduct(Str4Where, Con)
                    Me.hdnMsg.Value = "This Product Allready in List"
                Catch ex As PNetWishListProductNotFoundException
                    WL = New PNet.Data4Sql.PNetWishListProduct(Con)
                    With WL
                        .CustomerCode = Session("UniversalCustomerCode")
                        .SupplierCode = SupCode
                        .ProductCode = ProdCode
                        .ProductName = ProdName
                        .Update()
                    End With
                Catch ex As Exception
                    Me.hdnMsg.Value = ex.Message
                    ' WL is recreated so BindGrid can still run after an error.
                    WL = New PNet.Data4Sql.PNetWishListProduct(Con)
                End Try

                BindGrid()
            End If
        Catch ex As Exception
            Me.hdnMsg.Value = ex.Message
        End Try
    End Sub

    ''' <summary>
    ''' This needs WL and SupCode from Page_Load. Any error is passed up to Page_Load, which puts
    ''' its message in hdnMsg.
    ''' </summary>
    Private Sub BindGrid()
        Try
            Me.ASPxGridView1.DataSource = WL.GetPNetWLProducts(SupCode, Session("UniversalCustomerCode"))
            Me.ASPxGridView1.DataBind()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
End Class
