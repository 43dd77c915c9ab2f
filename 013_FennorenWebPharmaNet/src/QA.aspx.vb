Imports System.Data
Imports System.Data.SqlClient
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports Fennoren
Imports DevExpress.Web.ASPxGridView
Imports System.Configuration
Partial Class QA
    Inherits System.Web.UI.Page
    Dim sda As SqlDataAdapter
    Dim sqlc As SqlConnection
    Dim selc As SqlCommand
    Dim ds As DataSet
    Dim cs As String

    ''' <summary>
    ''' Runs before any click handler, so it rebuilds the connection, adapter, command and dataset
    ''' on every request, postbacks included; only the first request sets the date label and shows
    ''' the login panel instead of the query panel.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If Not IsPostBack Then
            Me.Label2.Text = Format(Date.Today.Date, "dd-MMM-yyyy")
            Me.divLogin.Visible = True
            Me.divQuery.Visible = False
        End If
        Try
            cs = ConfigurationManager.AppSettings("ConnectionString4SS")
            sqlc = New SqlConnection(cs)
            sda = New SqlDataAdapter
            selc = New SqlCommand
            ds = New DataSet
            selc.Connection = sqlc
            sda.SelectCommand = selc

        Catch ex As Exception
            lblLoginMessage.Text = ex.Message
        End Try
    End Sub

    Protected Sub btnReset_Click(sender As Object, e As EventArgs) Handles btnReset.Click
        rbtAction.Checked = False
        rbtSelect.Checked = True
        lblQueryMessage.Text = ""
        txtQueryBox.Text = ""
        divQuery.Visible = True
        divLogin.Visible = False
        ' The dataset was created empty in Page_Load for this request, so clearing it and
        ' rebinding leaves the grid with no rows.
        ds.Clear()
        grvQueryResult.DataBind()
    End Sub
    Protected Sub btnLogin_Click(sender As Object, e As EventArgs) Handles btnLogin.Click
        Try
            ' The configured password alone logs in with the action option disabled; the same
            ' password followed by "#1" logs in with it left enabled. btnExecute checks that
            ' disabled state.
            If txtUsername.Text = "admin" And txtPassword.Text = ConfigurationManager.AppSettings("QAPassword") Then
                divLogin.Visible = False
                divQuery.Visible = True
                rbtAction.Enabled = False
            ElseIf txtUsername.Text = "admin" And txtPassword.Text = ConfigurationManager.AppSettings("QAPassword") & "#1" Then
                divLogin.Visible = False
                divQuery.Visible = True
            Else
                lblLoginMessage.Text = "Login Failed"
                lblLoginMessage.Visible = True
                txtUsername.Text = ""
                txtPassword.Text = ""
                txtUsername.Focus()
            End If
        Catch ex As Exception
            lblLoginMessage.Text = ex.Message
        End Try
    End Sub

    Protected Sub btnExecute_Click(sender As Object, e As EventArgs) Handles btnExecute.Click
        Try
            lblQueryMessage.Text = ""
            ' The typed text runs exactly as entered, as a single command or batch.
            selc.CommandText = txtQueryBox.Text
            selc.Connection.Open()
            If (rbtSelect.Checked) Then
                ' With the action option disabled, the fill runs inside a transaction that is
                ' rolled back afterwards, so any changes the text makes are undone once the rows
                ' are read.
                If Not rbtAction.Enabled Then selc.Transaction = sqlc.BeginTransaction()
                sda.Fill(ds)
                If selc.Transaction IsNot Nothing Then selc.Transaction.Rollback()
                ' The result is kept in session so that paging can rebind it without running the
                ' query again.
                Session("QAResult") = ds
                grvQueryResult.DataSource = ds
                grvQueryResult.DataBind()
            ElseIf LTrim(txtQueryBox.Text).Substring(0, 1).ToLower = "u" Then
                lblQueryMessage.Text = "No of Rows Updated=" & selc.ExecuteNonQuery.ToString
                selc.Connection.Close()
            ElseIf LTrim(txtQueryBox.Text).Substring(0, 1).ToLower = "i" Then
                lblQueryMessage.Text = "No of Rows Inserted=" & selc.ExecuteNonQuery.ToString
                selc.Connection.Close()
            ElseIf LTrim(txtQueryBox.Text).Substring(0, 2).ToLower = "de" Then
                lblQueryMessage.Text = "No of Rows Deleted=" & selc.ExecuteNonQuery.ToString
            Else
                ' The success message appears only when ExecuteNonQuery returns -1; any other
                ' count leaves the message blank.
                If selc.ExecuteNonQuery = -1 Then
                    lblQueryMessage.Text = "Command Executed Successfully"
                End If
            End If
        Catch ex As Exception
            lblQueryMessage.Text = ex.Message
        Finally
            ' This runs on success and on error. It clears the command and closes the connection,
            ' and closing an already closed SqlConnection does not throw. The query panel stays
            ' visible.
            selc.CommandText = ""
            selc.Connection.Close()
            divLogin.Visible = False
            divQuery.Visible = True
            grvQueryResult.Visible = True
        End Try
    End Sub

    Private Sub grvQueryResult_DataBound(sender As Object, e As EventArgs) Handles grvQueryResult.DataBound

    End Sub

    Protected Sub grvQueryResult_PageIndexChanging(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewPageEventArgs) Handles grvQueryResult.PageIndexChanging
        ' The new page is bound from the session copy, so the rows come from the last executed
        ' select.
        grvQueryResult.PageIndex = e.NewPageIndex
        grvQueryResult.DataSource = Session("QAResult")
        grvQueryResult.DataBind()
    End Sub

    Private Sub grvQueryResult_RowDataBound(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewRowEventArgs) Handles grvQueryResult.RowDataBound

        ' Turning off wrapping on each cell keeps every row on a single line, however long the
        ' values are.
        For i As Integer = 0 To e.Row.Cells.Count - 1
            e.Row.Cells(i).Wrap = False
        Next
    End Sub

    Protected Sub grvQueryResult_SelectedIndexChanged(sender As Object, e As EventArgs) Handles grvQueryResult.SelectedIndexChanged

    End Sub
End Class
