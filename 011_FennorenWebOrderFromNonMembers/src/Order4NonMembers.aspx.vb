' Builds a list of products to order from a supplier and keeps it in session as a DataTable under
' "NonMemberProducts". Page_Load takes the connection from session, fills the supplier combo on
' the first load only, and binds the grid on every request. The grid's custom callback adds or
' merges products, clears the list, and its delete and update handlers edit the same table. Each
' of these writes the table back to session, and the add, delete and update paths also send the
' row count to the client through hdnMsg.
Imports System.Web.UI
Imports Fennoren.PNet
Imports Fennoren.PNet.DataL

Public Class Order4NonMembers
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Con is read from session on every load, but WP is only created on the first load, because
    ''' the supplier list is bound only then.
    ''' </summary>
    Dim Con As Data.Common.DbConnection
    Dim WP As PNet.Data4Sql.PNetWProduct

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            Con = Web.PharmaNet.Helper.GetConnectionFromSession
            If Not IsPostBack Then
                WP = New PNet.Data4Sql.PNetWProduct(Con)
                ' The combo shows each supplier's UserName and posts back its UserCode.
                cmbSupplier.DataSource = WP.GetSuppliers4WP(1, "All", "")
                cmbSupplier.TextField = "UserName"
                cmbSupplier.ValueField = "UserCode"
                cmbSupplier.DataBind()

            End If
            ' The grid is bound from the session table on every request, postbacks and callbacks
            ' included.
            BindGrid()
        Catch ex As Exception
            Response.Write("<script>alert('" & ex.Message & "')</script>")
        End Try
    End Sub

    Private Sub ASPxGridView1_CustomCallback(ByVal sender As Object, ByVal e As DevExpress.Web.ASPxGridView.ASPxGridViewCustomCallbackEventArgs) Handles ASPxGridView1.CustomCallback
        Dim dt As New DataTable
        Try
            ' The parameters are pipe-separated as name|code|price|quantity. With fewer than two
            ' parts, the whole list is cleared.
            Dim pars As String = e.Parameters.ToString
            Dim arrPars() As String = pars.Split("|")
            If arrPars.Length < 2 Then
                Session("NonMemberProducts") = Nothing
            Else
                If Session("NonMemberProducts") Is Nothing Then
                    ' Only ProductName gets an explicit type. The other columns default to String,
                    ' so quantities and values are read back through Val.
                    dt.Columns.Add("ProductName", Type.GetType("System.String"))
                    dt.Columns.Add("ProductCode")
                    dt.Columns.Add("Quantity")
                    dt.Columns.Add("MRP")
                    dt.Columns.Add("RetailerPrice")
                    dt.Columns.Add("ApproxValue")
                Else
                    dt = CType(Session("NonMemberProducts"), DataTable)
                End If
                ' The key lets Rows.Find look up a row by product code, so a code already listed
                ' is merged into its row rather than added twice.
                Dim Key(0) As DataColumn
                Key(0) = dt.Columns("ProductCode")
                dt.PrimaryKey = Key
                Dim dr As DataRow = dt.Rows.Find(arrPars(1))
                If dr Is Nothing Then
                    ' RetailerPrice is left empty. For example, price 12.5 and quantity 4 give an
                    ' ApproxValue of "50.00".
                    dt.Rows.Add(New Object() {arrPars(0), arrPars(1), arrPars(3), _
                    Format(arrPars(2), "Fixed"), "", Format(CDbl(arrPars(2)) * CDbl(arrPars(3)), "Fixed")})
                Else
                    ' Continuing the example, adding quantity 2 at price 12.5 to that row gives
                    ' Quantity 6 and ApproxValue "75.00".
                    dr("Quantity") = Val(dr("Quantity")) + CDbl(arrPars(3))
                    dr("ApproxValue") = Format(Val(dr("ApproxValue")) + CDbl(arrPars(2)) * CDbl(arrPars(3)), "Fixed")
                End If
                hdnMsg.Value = dt.Rows.Count
                Session("NonMemberProducts") = dt
            End If
            BindGrid()
        Catch ex As System.Exception
            Throw ex
        End Try


    End Sub

    Private Sub BindGrid()
        Dim dt As New DataTable
        Try
            If Session("NonMemberProducts") IsNot Nothing Then
                dt = CType(Session("NonMemberProducts"), DataTable)
                ASPxGridView1.DataSource = dt
                ASPxGridView1.DataBind()
            Else
                ASPxGridView1.DataSource = Nothing
                ASPxGridView1.DataBind()
            End If
        Catch ex As System.Exception
            Throw ex
        End Try
    End Sub

    Private Sub ASPxGridView1_RowDeleting(ByVal sender As Object, ByVal e As DevExpress.Web.Data.ASPxDataDeletingEventArgs) Handles ASPxGridView1.RowDeleting
        Dim dt As New DataTable
        Try
            Dim Key As String = e.Keys(0)
            If Session("NonMemberProducts") IsNot Nothing Then
                dt = CType(Session("NonMemberProducts"), DataTable)
                ' Single quotes are doubled so that the code stays a valid literal in the filter.
                Dim drs() As DataRow = dt.Select("ProductCode='" & Replace(Key, "'", "''") & "'")
                Dim dr As DataRow = Nothing
                If drs.Length > 0 Then dr = drs(0)
                If dr IsNot Nothing Then
                    ' Rows added by this page are in the Added state, so Delete removes them
                    ' outright and the count below drops.
                    dr.Delete()
                End If
                Session("NonMemberProducts") = dt
                hdnMsg.Value = dt.Rows.Count
            End If
            ' Cancelling stops the grid from deleting from its own source, because the session
            ' table is the only store.
            e.Cancel = True
        Catch ex As System.Exception
            Throw ex
        End Try
    End Sub

    Private Sub ASPxGridView1_RowUpdating(ByVal sender As Object, ByVal e As DevExpress.Web.Data.ASPxDataUpdatingEventArgs) Handles ASPxGridView1.RowUpdating
        Dim dt As New DataTable
        Try
            Dim Key As String = e.Keys(0)
            Dim Qty As Integer = CInt(e.NewValues("Quantity"))
            If Session("NonMemberProducts") IsNot Nothing Then
                dt = CType(Session("NonMemberProducts"), DataTable)
                Dim drs() As DataRow = dt.Select("ProductCode='" & Replace(Key, "'", "''") & "'")
                Dim dr As DataRow = Nothing
                If drs.Length > 0 Then dr = drs(0)
                If dr IsNot Nothing Then
                    dr("Quantity") = Qty
                    ' ApproxValue is recomputed as MRP times the new quantity, replacing any total
                    ' accumulated by the callback.
                    dr("ApproxValue") = Format(dr("MRP") * Qty, "Fixed")
                End If
                Session("NonMemberProducts") = dt
                hdnMsg.Value = dt.Rows.Count
            End If
            BindGrid()
            ' The edit form is closed once the change has been applied to the session table, and
            ' Cancel stops the grid's own update.
            ASPxGridView1.CancelEdit()
            e.Cancel = True
        Catch ex As System.Exception
            Throw ex
        End Try

    End Sub
End Class
