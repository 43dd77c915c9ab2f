Imports Fennoren.PNet
Imports Fennoren.Web.Help

Imports DevExpress.Web
Imports DevExpress.Web.Data

Public Class WishListSent
    Inherits System.Web.UI.Page
    Dim Con As System.Data.Common.DbConnection
    Dim WL As Fennoren.PNet.Data4Sql.PNetWishListProduct
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            ' An empty user name sends the visitor to the login page.
            If (Session("UserName") = "") Then
                Response.Redirect("../htmlpages/LoginRequest.htm")
            End If

            ' Only customer codes starting with R may use this page. Other codes are redirected
            ' with t1=W.
            If Left(Session("UniversalCustomerCode"), 1) <> "R" Then
                Response.Redirect("../htmlpages/LoginRequest.htm?t1=W")
            End If

            ' The supplier grid is rebound on every request, including callbacks.
            BindPreparedWishList()
        Catch ex As Exception
            Response.Write(ex.Message)
        End Try
    End Sub

    Private Sub BindPreparedWishList()
        Try
            Con = Helper.GetConnectionFromSession
            WL = New PNet.Data4Sql.PNetWishListProduct(Con)
            ' BeginUpdate and EndUpdate group the data source change and DataBind into one grid
            ' update.
            Me.ASPxGridView1.BeginUpdate()
            Me.ASPxGridView1.DataSource = WL.GetPreparedSuppliers4WLProduct(Session("UniversalCustomerCode"))
            Me.ASPxGridView1.DataBind()
            Me.ASPxGridView1.EndUpdate()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' A client callback on the first grid only reloads the supplier list.
    ''' </summary>
    Private Sub ASPxGridView1_CustomCallback(ByVal sender As Object, ByVal e As DevExpress.Web.ASPxGridView.ASPxGridViewCustomCallbackEventArgs) Handles ASPxGridView1.CustomCallback
        Try
            BindPreparedWishList()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' The parameters are pipe-separated. Four parts (product name, product code, supplier code,
    ''' supplier name) add a product and then show that supplier. Any other count is read as
    ''' supplier name then supplier code, e.g. "SupX|S01". A value with no pipe makes ParaS(1) raise
    ''' an index error.
    ''' </summary>
    Private Sub ASPxGridView2_CustomCallback(ByVal sender As Object, ByVal e As DevExpress.Web.ASPxGridView.ASPxGridViewCustomCallbackEventArgs) Handles ASPxGridView2.CustomCallback
        Dim SupName, ProdName, SupCode, ProdCode, Str4Where As String
        Dim ParaS As String()

        SupName = ""
        SupCode = ""
        ProdName = ""
        ProdCode = ""
        Try
            ParaS = e.Parameters.ToString.Split("|")

            If ParaS.Length = 4 Then
                ProdName = ParaS(0)
                ProdCode = ParaS(1)
                SupCode = ParaS(2)
                SupName = ParaS(3)

                'Actual Wishlist Start.
                Try
                    Con = Helper.GetConnectionFromSession
                    Str4Where = "CustomerCode='" & Session("UniversalCustomerCode") & "'" & " And SupplierCode='" & Replace(SupCode, "'", "''") & "'" & " And ProductCode=" & CInt(ProdCode)
                    ' Finding a matching row means the product is already listed. That case
                    ' becomes an error, which is rethrown to the callback.
                    WL = New PNet.Data4Sql.PNetWishListProduct(Str4Where, Con)
                    Throw New Exception("This Product Allready in List")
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
                    Throw ex
                End Try
            Else
                SupName = ParaS(0)
                SupCode = ParaS(1)
            End If

            ' Both branches end by showing the chosen supplier's products.
            BindSupplierGrid(SupCode, SupName)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Private Sub BindSupplierGrid(ByVal SupCode As String, ByVal SupName As String)
        Try
            Con = Helper.GetConnectionFromSession
            WL = New PNet.Data4Sql.PNetWishListProduct(Con)
            Me.ASPxGridView2.DataSource = WL.GetPreProdSupName4WLProduct(SupCode, Session("UniversalCustomerCode"))
            Me.ASPxGridView2.DataBind()
            ' The grid title uses the supplier name in upper case.
            Me.ASPxGridView2.SettingsText.Title = "Wish List To " & SupName.ToUpper
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' The row key is the product code. The supplier comes from the hidden fields, not from the
    ''' row.
    ''' </summary>
    Private Sub ASPxGridView2_RowDeleting(ByVal sender As Object, ByVal e As DevExpress.Web.Data.ASPxDataDeletingEventArgs) Handles ASPxGridView2.RowDeleting
        Dim Str4Where, ProdCode As String
        ' These are set before the Try so the Finally block always has strings to bind with.
        Dim SupCode As String = ""
        Dim SupName As String = ""
        Try
            ProdCode = e.Keys(0)
            SupCode = Me.hdnSupplierCode.Value
            SupName = Me.hdnSupplierName.Value

            Str4Where = "CustomerCode='" & Session("UniversalCustomerCode") & "'" & " And SupplierCode='" & Replace(SupCode, "'", "''") & "'" & " And ProductCode=" & CInt(ProdCode)
            Con = Helper.GetConnectionFromSession
            WL = New PNet.Data4Sql.PNetWishListProduct(Str4Where, Con)
            ' The matching row is loaded and then deleted through the wish-list object, not
            ' through the grid's data source.
            WL.Delete()
        Catch ex As Exception
            Throw ex
        Finally
            BindSupplierGrid(SupCode, SupName)
            e.Cancel = True
        End Try
    End Sub
End Class
