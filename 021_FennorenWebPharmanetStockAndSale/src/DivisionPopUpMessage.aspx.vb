' The page keeps one pop-up message per division, plus one shared message whose division is null,
' and lists all division messages in a grid. Page_Load and each save open a connection and begin a
' transaction. They call GetMessage to rebind the grid inside that transaction and then commit. On
' save, btnAdd_Click loads the message for the chosen division and writes its old subject and text
' to a PopUpMes record before overwriting it. When no message exists, the not-found exception path
' inserts a new one. Validation and save errors are passed back through hdnErrorMessage.
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports DevExpress.Web
Imports DevExpress.Web.ASPxTabControl
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports DevExpress.Data
Imports DevExpress.Utils
Imports Fennoren.Web.PharmaNet
Imports Fennoren.PNet

Partial Class DivisionPopUpMessage
    Inherits System.Web.UI.Page
    ''' <summary>
    ''' These page fields are shared between the handlers and are reassigned on every request.
    ''' </summary>
    Dim PM As Fennoren.PNet.Data4Sql.PopUpMessage
    Dim Con As Common.DbConnection
    Dim h_PM As Fennoren.PNet.Data4Sql.PopUpMes
    Dim Trans As Common.DbTransaction
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            ' This is cleared on every request, including postbacks, so only the handler that runs
            ' afterwards can set an error.
            hdnErrorMessage.Value = ""
            Con = Helper.GetWSalConnection(Session("ConnectionKey"))
            Con.Open()
            If (Con.State = ConnectionState.Open OrElse Con.State = ConnectionState.Open) Then
                Trans = Con.BeginTransaction()
                GetMessage(Con, Trans)
                Trans.Commit()
            End If


        Catch ex As ApplicationException
            Trans.Rollback()
        Finally
            If Con IsNot Nothing Then Con.Close()


        End Try
    End Sub

    Protected Sub btnAdd_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnAdd.Click
        Con = Helper.GetWSalConnection(Session("ConnectionKey"))
        Con.Open()
        Try

            ' A division is required unless the all-divisions box is checked, and an empty or zero
            ' selection counts as no division. Only the first failing check sets its message.
            If (ASBDivision.SelectedValue = "" OrElse ASBDivision.SelectedValue = 0) AndAlso chkAlldivision.Checked = False Then
                hdnErrorMessage.Value = "Please Select Division"
                Exit Sub
            ElseIf txtSubject.Text = "" Then
                hdnErrorMessage.Value = "Please Mention Subject Name"
                Exit Sub
            ElseIf txtMessage.Text = "" Then
                hdnErrorMessage.Value = "Please Enter Message"
                Exit Sub
            Else
                Trans = Con.BeginTransaction()
                ' An empty or zero selection targets the row with a null DivisionCode. Otherwise
                ' the code is formatted with the invariant culture, so a selection of 12 gives the
                ' filter "DivisionCode=12" whatever the server's culture.
                If ASBDivision.SelectedValue = "" OrElse ASBDivision.SelectedValue = 0 Then
                    PM = New Data4Sql.PopUpMessage("DivisionCode IS NULL", Con, Trans)
                Else
                    PM = New Data4Sql.PopUpMessage("DivisionCode=" & CDbl(ASBDivision.SelectedValue).ToString(Globalization.CultureInfo.InvariantCulture), Con, Trans)
                End If


                h_PM = New Fennoren.PNet.Data4Sql.PopUpMes(Con, Trans)
                h_PM.CreatedBy = Session("UserName")
                h_PM.CreatedDate = DateTime.Now.ToString
                ' An empty DivisionCode on the loaded message is stored as 0 in the PopUpMes
                ' record.
                If PM.DivisionCode = "" Then
                    h_PM.DivisionCode = 0
                Else
                    h_PM.DivisionCode = PM.DivisionCode
                End If

                ' These values are copied before the assignments below replace them, so h_PM keeps
                ' the previous subject and message.
                h_PM.Message = PM.Message
                h_PM.Subject = PM.Subject
                h_PM.Update()

                PM.Message = txtMessage.Text
                PM.ModifiedBy = Session("UserName")
                PM.ModifiedDate = DateTime.Now
                PM.IsActive = chkIsActive.Checked
                PM.Subject = txtSubject.Text

                PM.Update()
                GetMessage(Con, Trans)
                Trans.Commit()
            End If


            Clear()
        Catch ex As Fennoren.PNet.PopUpMessageNotFoundException
            PM = New Data4Sql.PopUpMessage(Con, Trans)
            If ASBDivision.SelectedValue <> "" AndAlso ASBDivision.SelectedValue <> 0 Then
                PM.DivisionCode = ASBDivision.SelectedValue
            End If
            PM.Message = txtMessage.Text
            PM.CreatedBy = Session("UserName")
            PM.CreatedDate = DateTime.Now
            PM.IsActive = chkIsActive.Checked
            PM.Subject = txtSubject.Text
            PM.Update()
            GetMessage(Con, Trans)
            Trans.Commit()
            Clear()
        Catch gEx As ApplicationException
            Trans.Rollback()
            hdnErrorMessage.Value = "Message could not be saved"
        Finally
            Con.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Runs the stored procedure Web_GetDivisionMessages on the caller's connection and
    ''' transaction, then binds the filled DataSet to the grid. If an ApplicationException occurs,
    ''' it is swallowed and the grid is not rebound.
    ''' </summary>
    Protected Sub GetMessage(ByVal Con As Common.DbConnection, ByVal Tran As Common.DbTransaction)
        Try
            Dim Ds As DataSet = New DataSet
            Dim dbdapater As Common.DbDataAdapter
            Dim cmd As Common.DbCommand = Factory.CreateCommand(Con)
            cmd.Transaction = Tran
            cmd.Connection = Con
            cmd.CommandType = CommandType.StoredProcedure
            cmd.CommandText = "Web_GetDivisionMessages"
            dbdapater = Factory.CreateAdapter(cmd)
            Ds = New DataSet
            dbdapater.Fill(Ds)
            ASPxGridView1.DataSource = Ds
            ASPxGridView1.DataBind()
        Catch gEx As ApplicationException
        Finally
        End Try
    End Sub


    ''' <summary>
    ''' Resets the entry form after a successful save or when the Clear button is pressed.
    ''' </summary>
    Sub Clear()
        chkIsActive.Checked = False
        txtMessage.Text = ""
        txtSubject.Text = ""
        ASBDivision.SelectedValue = ""
        ASBDivision.Text = ""
        chkAlldivision.Checked = False
    End Sub


    Protected Sub btnClear_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnClear.Click
        Clear()
    End Sub
End Class
