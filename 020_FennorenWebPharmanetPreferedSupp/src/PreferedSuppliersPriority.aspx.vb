Imports System.Data.Common
Imports System.Data
Imports System.Web.UI.WebControls
Imports Fennoren.PNet
Imports Fennoren.PNet.Data4Sql
Imports Fennoren.PNet.Data
Imports Fennoren.Web.PharmaNet
Partial Public Class PreferedSuppliersPriority
    Inherits System.Web.UI.Page
    Private Con As DbConnection
    Private PS As PNetPreferedSupplier
    ''' <summary>
    ''' Clears any earlier status, shows the priority panel and reloads the supplier list.
    ''' </summary>
    Protected Sub btnPriority_Click(ByVal sender As Object, _
              ByVal e As System.EventArgs) Handles btnPriority.Click
        lblUpdate.Text = ""
        divpriority.Visible = True
        BindList()
    End Sub
    ''' <summary>
    ''' Rebuilds ddlSupplier from the customer's stored preferred suppliers. Item text is UserName
    ''' and item value is UserCode, which btnUpdate_Click later posts back as supplier codes.
    ''' </summary>
    Public Sub BindList()
        Dim DS As New DataSet
        Try
            Con = PharmaNet.Helper.GetConnectionFromSession
            PS = New PNetPreferedSupplier(Con)
            DS = PS.GetPrefSup4CustomerWise(CType(Session("UniversalCustomerCode"), String))
            ' Clearing first stops repeated calls from piling up duplicate items.
            ddlSupplier.Items.Clear()
            ' A multi-select list posts every selected value as one comma-separated form field.
            ddlSupplier.Multiple = True
            For Each DR As DataRow In DS.Tables(0).Rows
                ddlSupplier.Items.Add(New ListItem(CType(DR("UserName"), String), CType(DR("UserCode"), String)))
            Next
        Catch ex As Exception
            lblUpdate.Text = ex.Message
        End Try
    End Sub
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try

            If Session("UserName") = "" Then
                Response.Redirect("../htmlpages/LoginRequest.htm")
            End If
            ' A customer code that does not start with "R", including a missing one, redirects
            ' with t1=W.
            If Not Left(CType(Session("UniversalCustomerCode"), String), 1) = "R" Then
                Response.Redirect("../htmlpages/LoginRequest.htm?t1=W")
            End If
        Catch ex As Exception
            Response.Write(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Sets each supplier's priority from its position in the posted selection.
    ''' </summary>
    Protected Sub btnUpdate_Click(ByVal sender As Object, _
      ByVal e As System.EventArgs) Handles btnUpdate.Click
        Dim I As Integer
        Dim SupCode() As String
        Dim Failed As Boolean = False
        Try
            ' Zero or one supplier leaves no order to set, so nothing is saved.
            If ddlSupplier.Items.Count = 0 Then
                lblUpdate.Text = "Nothing to Update"
            ElseIf ddlSupplier.Items.Count = 1 Then
                lblUpdate.Text = "Only One Supplier.No need to set Priority"
            Else
                Con = PharmaNet.Helper.GetConnectionFromSession
                ' For example, a post of "B,A,C" splits so that B gets priority 1, A gets 2 and C
                ' gets 3.
                SupCode = Split(Request.Form("ddlSupplier").ToString, ",")
                For I = 0 To ddlSupplier.Items.Count - 1
                    Try
                        ' If the row exists, only its OrderPriority is rewritten.
                        PS = New PNetPreferedSupplier("CustomerCode='" & Session("UniversalCustomerCode") & "' and SupplierCode='" & Replace(SupCode(I), "'", "''") & "'", Con)
                        PS.OrderPriority = I + 1
                        PS.Update()
                    Catch ex As PNetPreferedSupplierNotFoundException
                        PS = New PNetPreferedSupplier(Con)
                        PS.CustomerCode = Session("UniversalCustomerCode")
                        PS.SupplierCode = SupCode(I)
                        PS.OrderPriority = I + 1
                        PS.Update()
                    Catch ex As Exception
                        Failed = True
                        lblUpdate.ForeColor = Drawing.Color.Red
                        lblUpdate.Text = ex.Message
                    End Try
                Next I
                ' Rebinding shows the list in its newly stored order.
                BindList()
                If Not Failed Then
                    lblUpdate.ForeColor = Drawing.Color.Green
                    lblUpdate.Text = "Updation Successfully"
                End If
            End If
        Catch ex As Exception
            lblUpdate.ForeColor = Drawing.Color.Red
            lblUpdate.Text = ex.Message
        End Try
    End Sub

End Class
