Imports Fennoren.Web.PharmaNet
Imports Fennoren.PNet

Partial Class WholeSalerOrderCopies
    Inherits System.Web.UI.Page

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        Try

            ' A missing or empty user name sends the user to the login page, because Nothing
            ' equals "" in a VB comparison.
            If Session("UserName") = "" Then Response.Redirect("../htmlpages/LoginRequest.htm")

            Dim Con As System.Data.Common.DbConnection = Helper.GetConnectionFromSession
            Dim POH As Data4Sql.PNetOrderHeader = New Data4Sql.PNetOrderHeader(Con)

            ' Customers are listed for the session's universal customer code; each entry shows
            ' CustomerName and submits CustomerCode.
            ddlCustomers.DataSource = POH.GetCustName4OrderCopies(Session("UniversalCustomerCode"))
            ddlCustomers.Style.Add("font-size", "xx-small")
            ddlCustomers.Style.Add("font-weight", "normal")
            ddlCustomers.Style.Add("font-family", "MS Sans Serif")
            ddlCustomers.DataTextField = "CustomerName"
            ddlCustomers.DataValueField = "CustomerCode"
            ddlCustomers.DataBind()

            Dim NowDate As Date = Helper.GetDateOnly
            ' Both date boxes start at today, so the first search covers a single day.
            txtFDate.Value = Helper.GetDate(NowDate)
            txtTDate.Value = Helper.GetDate(NowDate)

            hdnUnivCustCode.Value = Session("UniversalCustomerCode")

        Catch ex As Exception
            Throw ex
        End Try

    End Sub

End Class
