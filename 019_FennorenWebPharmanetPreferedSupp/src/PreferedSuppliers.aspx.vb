' Page where a customer maintains a list of preferred suppliers. Every load binds a grid of member
' suppliers, and the first load also fills a list box with the customer's current choices, using
' the database connection held in session. Saving replaces the customer's stored set: it deletes
' the rows matching the customer code, then writes one record per list box item. Not-found and
' overflow exceptions fall back to rewriting the set another way, and any other failure shows its
' message in a red label.
Imports System.Data
Imports System.Data.SqlClient
Imports Fennoren.PNet
Imports Fennoren.PNet.Data4Sql
Imports Fennoren.PNet.Structures
Imports Fennoren.Web.PharmaNet
Imports DevExpress.Web.ASPxClasses
Imports DevExpress.Web.ASPxEditors
Imports DevExpress.Web.ASPxGridView


Public Class PreferedSuppliers
    Inherits System.Web.UI.Page

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try

            Dim cnn As System.Data.Common.DbConnection
            cnn = Helper.GetConnectionFromSession
            Dim pm As New PNetMember(cnn, Nothing)
            grdSuppliers.DataSource = pm.GetMembers("PrefSuppliers")
            grdSuppliers.DataBind()
            ' The list box is bound only on the first request, so a postback keeps the items the
            ' user edited for btnUpdate_Click to read.
            If Not IsPostBack Then
                ASPxListBox1.DataSource = New PNetPreferedSupplier(cnn).GetPrefSup4CustomerWise(CStr(Session("UniversalCustomerCode")))
                ASPxListBox1.DataBind()
            End If

        Catch ex As Exception
            ' Errors are written straight into the page output instead of being shown in a
            ' control.
            Response.Write(ex.Message)
        End Try
    End Sub

    Protected Sub btnUpdate_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnUpdate.Click

        Dim cnn As System.Data.Common.DbConnection
        Try
            ' Single quotes are doubled so the code fits inside a SQL string literal; for example,
            ' O'Hara becomes CustomerCode='O''Hara'.
            Dim criteria As String = "CustomerCode=" & "'" & Replace(CStr(Session("UniversalCustomerCode")), "'", "''") & "'"
            cnn = Helper.GetConnectionFromSession

            Dim pps As New PNetPreferedSupplier(criteria, cnn, Nothing, False)
            ' Removing the old rows first makes the stored set end up matching the list box
            ' exactly.
            pps.Delete()
            Dim i As Integer
            For i = 0 To ASPxListBox1.Items.Count - 1
                pps = New PNetPreferedSupplier(cnn, Nothing)
                pps.CustomerCode = CStr(Session("UniversalCustomerCode"))
                pps.SupplierCode = ASPxListBox1.Items.Item(i).Value
                pps.Update()
            Next
            Label1.Visible = True
            Label1.Text = "Updation Successfully"

        Catch exPPS As PNetPreferedSupplierNotFoundException
            ' When the not-found exception is raised, the items are written again without any
            ' delete step.
            Try

            Dim j As Integer
            For j = 0 To ASPxListBox1.Items.Count - 1
                Dim pps As New PNetPreferedSupplier(cnn, Nothing)

                pps.CustomerCode = CStr(Session("UniversalCustomerCode"))
                pps.SupplierCode = ASPxListBox1.Items.Item(j).Value
                pps.Update()
            Next
            Label1.Visible = True
            Label1.Text = "Updation Successfully"
            Catch exInner As Exception
                Label1.Visible = True
                Label1.ForeColor = Drawing.Color.Red
                Label1.Text = exInner.Message
            End Try
        Catch exPPSOverflow As PNetPreferedSupplierOverflowException
            Try
            Dim pps As New PNetPreferedSupplier(cnn, Nothing)

            ' On overflow, the customer's rows are cleared with the raw session code rather than
            ' the escaped criteria before rewriting.
            pps.DelPNetPreferedSuppliers(CStr(Session("UniversalCustomerCode")))
            Dim h As Integer
            For h = 0 To ASPxListBox1.Items.Count - 1
                pps = New PNetPreferedSupplier(cnn, Nothing)

                pps.CustomerCode = CStr(Session("UniversalCustomerCode"))
                pps.SupplierCode = ASPxListBox1.Items.Item(h).Value
                pps.Update()
            Next
            Label1.Visible = True
            Label1.Text = "Updation Successfully"
            Catch exInner As Exception
                Label1.Visible = True
                Label1.ForeColor = Drawing.Color.Red
                Label1.Text = exInner.Message
            End Try


        Catch UpdException As UpdationFailedException
            ' Exceptions raised inside the Catch blocks above are not handled by these clauses;
            ' those blocks handle them themselves.
            Label1.Visible = True
            Label1.ForeColor = Drawing.Color.Red
            Label1.Text = UpdException.Message
        Catch ex As Exception
            Label1.Visible = True
            Label1.ForeColor = Drawing.Color.Red
            Label1.Text = ex.Message
        End Try
    End Sub
End Class
