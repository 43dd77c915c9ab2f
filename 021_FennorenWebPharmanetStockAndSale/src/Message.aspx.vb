Imports Fennoren.PNet
Imports Fennoren.Web.PharmaNet

Partial Public Class Message
    Inherits System.Web.UI.Page

#Region " Variables "
    Private ED As Data4Sql.ExecutiveDistributorLink
    ''' <summary>
    ''' Shared by Bind, the send handlers and the grid callback within one request. Each one that
    ''' opens it closes it before it finishes, so a later user on the same request finds it assigned
    ''' but closed.
    ''' </summary>
    Private Con As Common.DbConnection
    ''' <summary>
    ''' Copied from the session customer code into hdnSupplierCode for client script. It is set only
    ''' when that session value is non-empty.
    ''' </summary>
    Private WCode As String
    ''' <summary>
    ''' Re-read from Session("Type") on every request, postbacks included, so the event handlers
    ''' that run after Page_Load can use it. A value of 0 selects the administrator layout, queries
    ''' and sender "ADMIN". Any other value takes the executive path, and 1 also hides the
    ''' addressing controls.
    ''' </summary>
    Private Type As Integer
    ''' <summary>
    ''' Session user id. On the executive path it is the sender of messages and the filter for the
    ''' message list.
    ''' </summary>
    Private UserID As String
#End Region

#Region " Page Methods"

    ' **********************************************************************************************
    ' Routine:	    Page_Load
    ' Returns:	    Nothing
    ' Description:  Initializes variables and checks for SessionTimeOut
    ' **********************************************************************************************
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Session Time Out Handling
        If Session("UniversalCustomerCode") = Nothing Then
            ' The session is emptied and abandoned before redirecting, so no partial state from an
            ' expired login carries over. This block is outside the Try, so the redirect is not
            ' caught below.
            Session.Clear()
            Session.Abandon()
            Response.Redirect("../aspxpages/SessionExpire.aspx")
        End If

        Try
            If Not Page.IsPostBack Then
                ' A separate connection, chosen by the session ConnectionKey, used only to read
                ' the Website option. It is opened and closed here and never assigned to Con.
                Dim cn As Common.DbConnection = Helper.GetWSalConnection(Session("ConnectionKey"))
                cn.Open()

                Dim webSite As String = Helper.GetOptionParamValue("Website", cn, Nothing)
                cn.Close()
                ' Login checks apply only when the Website option equals the literal tested here.
                ' For any other value, a session that has a customer code passes straight through.
                If (webSite = "Pharmanet") Then
                    If Session("UserName") = "" Then
                        Response.Redirect("../htmlpages/LoginRequest.htm")
                    End If

                    ' Under that setting only customer codes starting with "W" may use the page.
                    ' Any other code is sent to the login page with t1=R in the query string.
                    If (Left(Session("UniversalCustomerCode"), 1) <> "W") Then
                        Response.Redirect("../htmlpages/LoginRequest.htm?t1=R")
                    End If
                End If
            End If
            ' These values come from the session rather than the page fields, because page fields
            ' do not survive between requests.
            Type = Session("Type")
            UserID = Session("UserId")
            hdnUserType.Value = Type

            If Session("UniversalCustomerCode") <> "" Then
                WCode = Session("UniversalCustomerCode")
                hdnSupplierCode.Value = WCode
            End If
            ' The administrator picks a recipient from ASBToUserID. Other types get the plain
            ' txtTo box instead, which the code fills with "ADMIN".
            If Type = 0 Then
                ASBToUserID.Style.Add("display", "inline")
                txtTo.Style.Add("display", "none")
            Else
                ASBToUserID.Style.Add("display", "none")
                txtTo.Style.Add("display", "inline")
            End If
            ' Type 1 hides every addressing control, so the user fills in only subject and
            ' message. The send handlers then fix the recipient as "ADMIN" and look up the
            ' division from the database.
            If Type = 1 Then
                ASBDivision.Style.Add("display", "none")
                ASBToUserID.Style.Add("display", "none")
                chkAlldivision.Style.Add("display", "none")
                chkAllExecutive.Style.Add("display", "none")
                txtTo.Style.Add("display", "none")
                txtFrom.Style.Add("display", "none")

                lblFrom.Style.Add("display", "none")
                lblTo.Style.Add("display", "none")
                lblExecutive.Style.Add("display", "none")
                AllDivision.Style.Add("display", "none")
                AllExecutive.Style.Add("display", "none")

                txtSubject.Focus()
            Else
                ASBDivision.Focus()
            End If
            ' Send is hidden on every request. Only btnReset_Click shows it again in its own
            ' response, so a new message needs Reset first.
            btnSend.Style.Add("display", "none")
            ' The grid is rebound on every request, grid callbacks included. This call also leaves
            ' Con assigned for the callback handler.
            Bind()
        Catch ex As Exception
            ' If Exception Occurs then display it
            hdnMessage.Value = Helper.FormatErrorMessage(ex, ErrorMsgFormat.JavaScript)
        Finally
            ' On the normal path Bind has already closed Con. This covers an exception thrown
            ' while Bind had it open.
            If Not Con Is Nothing Then Con.Close()
        End Try
    End Sub

#End Region

#Region " Methods"

#Region " Bind Pages "
    ''' <summary>
    ''' Builds a fresh connection from the ConnectionString4SS app setting and fills the grid from
    ''' GetMessages. It closes the connection in Finally, even if binding fails.
    ''' </summary>
    Private Sub Bind()
        Con = Helper.GetConnection
        Con.ConnectionString = System.Configuration.ConfigurationManager.AppSettings("ConnectionString4SS")
        Con.Open()
        Try
            ASPxGridView1.DataSource = GetMessages(Con, Type, UserID)
            If Type = 1 Then
                ' Executives see only their own division, so the division column is hidden for
                ' type 1.
                ASPxGridView1.Columns("DivisionName").Visible = False
            End If
            ASPxGridView1.DataBind()
        Finally
            Con.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Type 0 runs the administrator list procedure with no parameters. Any other type, for example
    ''' 2, runs the executive procedure filtered by UserID. The caller must pass an open connection
    ''' and is responsible for closing it.
    ''' </summary>
    Public Shared Function GetMessages(ByVal Con As Common.DbConnection, ByVal Type As Integer, ByVal UserID As String) As DataSet
        Dim da As Common.DbDataAdapter
        Dim cmd As Common.DbCommand
        Dim ds As DataSet
        Try
            cmd = Factory.CreateCommand(Con)
            cmd.Connection = Con
            cmd.CommandType = CommandType.StoredProcedure
            If Type = 0 Then
                cmd.CommandText = "PnSp_AList4MessageDetails"
            Else
                cmd.CommandText = "PnSp_AList4MessageDetails4Executive"
                Dim param1 As Common.DbParameter = Factory.CreateParameter(Con, "UserID", UserID)
                cmd.Parameters.Add(param1)
            End If
            da = Factory.CreateAdapter(cmd)
            ds = New DataSet
            da.Fill(ds)
            Return ds
        Catch ex As Exception
            Throw ex
        Finally
            If Not cmd Is Nothing Then cmd.Dispose()
            If Not da Is Nothing Then da.Dispose()
            If Not ds Is Nothing Then ds.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Nothing is mapped to DBNull.Value so the database receives NULL for a missing value. The
    ''' parameter type is left to the provider to infer from the value.
    ''' </summary>
    Private Shared Sub AddParameter(ByVal cmd As Common.DbCommand, ByVal name As String, ByVal value As Object)
        Dim param As Common.DbParameter = cmd.CreateParameter()
        param.ParameterName = name
        param.Value = If(value Is Nothing, DBNull.Value, value)
        cmd.Parameters.Add(param)
    End Sub

    Private Sub SetInsertCommand(ByVal cmd As Common.DbCommand, ByVal frm As String, ByVal toUserID As String, ByVal subject As String, ByVal messageText As String, ByVal messageIdParent As Integer, ByVal divisionCode As String)
        cmd.Parameters.Clear()
        cmd.CommandText = "INSERT INTO MessageDetails VALUES(@Type,@From,@To,@Subject,@Message,0,@ParentId,@Date,@DivisionCode)"
        AddParameter(cmd, "@Type", Type)
        AddParameter(cmd, "@From", frm)
        AddParameter(cmd, "@To", toUserID)
        AddParameter(cmd, "@Subject", subject)
        AddParameter(cmd, "@Message", messageText)
        AddParameter(cmd, "@ParentId", messageIdParent)
        ' The date is turned into text with CStr, which uses the current culture's format, before
        ' it is sent.
        AddParameter(cmd, "@Date", CStr(Helper.GetDateOnly))
        AddParameter(cmd, "@DivisionCode", divisionCode)
    End Sub

#End Region

#Region " Check Boxes Events "

    ''' <summary>
    ''' Opens Con, fixes the sender, resolves a division, then inserts one row per recipient through
    ''' one of four branches. The form is reset and the grid rebound whether or not anything was
    ''' inserted.
    ''' </summary>
    Protected Sub btnSend_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSend.Click
        Try
            Dim i As Integer
            Dim cmd As Common.DbCommand
            Con = Helper.GetConnection
            Con.ConnectionString = System.Configuration.ConfigurationManager.AppSettings("ConnectionString4SS")
            Con.Open()
            Dim frm As String = If(Type = 0, "ADMIN", UserID)
            Dim Subject As String = txtSubject.Text
            Dim Message As String = txtMessage.Text
            Dim ToUserID As String
            cmd = Factory.CreateCommand(Con)
            cmd.Connection = Con
            Dim DivisionCode As String
            ' The administrator uses the chosen division. An executive gets the first non-null
            ' division linked to the executive whose UserID is the sender. Without ORDER BY, any
            ' one matching row may be returned.
            If Type = 0 Then
                DivisionCode = ASBDivision.SelectedValue
            Else
                cmd.CommandText = "SELECT TOP 1 ED.DivisionCode FROM ExecutiveDistributorLink ED INNER JOIN ExecutiveRegister ER ON ER.ExecutiveID=ED.ExecutiveID WHERE " & _
                                  " DivisionCode IS NOT NULL " & _
                                  " AND ER.UserID=@UserID"
                AddParameter(cmd, "@UserID", frm)
                ' ExecuteScalar returns Nothing when no row matches. VB compares Nothing as equal
                ' to "", so the check below then shows "Please Select Division And Executive".
                DivisionCode = cmd.ExecuteScalar()
            End If

            ' Sending goes ahead when a division is known or "all divisions" is ticked. The
            ' division is needed for the per-division query and is stored on every row.
            If DivisionCode <> "" Or chkAlldivision.Checked = True Then
                If Type = 0 Then

                    ' With only "all executives" ticked, every approved executive of the selected
                    ' division receives a copy. Both boxes ticked targets the whole distributor.
                    ' "All divisions" alone falls through to the single-recipient branch. For
                    ' example, 3 approved users in the division produce 3 inserted rows.
                    If chkAlldivision.Checked = False And chkAllExecutive.Checked = True Then

                        cmd.CommandText = "SELECT DISTINCT UserID FROM ExecutiveRegister ER INNER JOIN ExecutiveDistributorLink ED ON ER.ExecutiveID=ED.ExecutiveID WHERE ED.isApproved=1 AND ED.DivisionCode=@DivisionCode"
                        AddParameter(cmd, "@DivisionCode", DivisionCode)
                        Dim da As Common.DbDataAdapter
                        da = Factory.CreateAdapter(cmd)
                        Dim ds As DataSet
                        ds = New DataSet
                        ' The lookup result is fully loaded into ds before the loop. That is what
                        ' lets SetInsertCommand rewrite the same command's text and parameters on
                        ' each iteration.
                        da.Fill(ds)
                        If ds.Tables(0).Rows.Count > 0 Then
                            For i = 0 To ds.Tables(0).Rows.Count - 1
                                ToUserID = ds.Tables(0).Rows(i).Item("UserID")
                                SetInsertCommand(cmd, frm, ToUserID, Subject, Message, 0, DivisionCode)
                                cmd.ExecuteNonQuery()
                            Next
                        End If

                        ' This message is set even when the query returned no recipients and
                        ' nothing was inserted.
                        hdnMessage.Value = "Message has been Sent Successfully."
                    ElseIf chkAlldivision.Checked = True And chkAllExecutive.Checked = True Then
                        ' DISTINCT covers the pair of UserID and DivisionCode. A user linked to
                        ' two divisions of the distributor in Session("DistCode") therefore gets
                        ' one row per division.
                        cmd.CommandText = "SELECT DISTINCT UserID,DivisionCode FROM ExecutiveRegister ER INNER JOIN ExecutiveDistributorLink ED ON ER.ExecutiveID=ED.ExecutiveID WHERE ED.isApproved=1 AND ED.DistributorCode=@DistCode"
                        AddParameter(cmd, "@DistCode", Session("DistCode"))
                        Dim da As Common.DbDataAdapter

                        da = Factory.CreateAdapter(cmd)
                        Dim ds As DataSet
                        ds = New DataSet
                        da.Fill(ds)
                        If ds.Tables(0).Rows.Count > 0 Then
                            For i = 0 To ds.Tables(0).Rows.Count - 1
                                ToUserID = ds.Tables(0).Rows(i).Item("UserID")
                                ' Each row's own division replaces the one chosen in the form, so
                                ' every copy is filed under its recipient's division.
                                DivisionCode = ds.Tables(0).Rows(i).Item("DivisionCode")
                                SetInsertCommand(cmd, frm, ToUserID, Subject, Message, 0, DivisionCode)
                                cmd.ExecuteNonQuery()
                            Next
                        End If


                        hdnMessage.Value = "Message has been Sent Successfully."
                    Else
                        ' The recipient is the autocomplete box's text, not its SelectedValue.
                        ' Empty text stops the send with a prompt.
                        ToUserID = ASBToUserID.Text
                        If ToUserID <> "" Then
                            SetInsertCommand(cmd, frm, ToUserID, Subject, Message, 0, DivisionCode)
                            cmd.ExecuteNonQuery()

                            hdnMessage.Value = "Message has been Sent Successfully."
                        Else
                            hdnMessage.Value = "Please Select Executive"
                        End If
                    End If

                Else
                    ' The executive branch always addresses "ADMIN", using the division found by
                    ' the lookup above.
                    frm = UserID
                    ToUserID = "ADMIN"
                    SetInsertCommand(cmd, frm, ToUserID, Subject, Message, 0, DivisionCode)
                    cmd.ExecuteNonQuery()
                    hdnMessage.Value = "Message has been Sent Successfully."
                End If

            Else
                hdnMessage.Value = "Please Select Division And Executive"
            End If
            ' The compose form is emptied on every path, validation failures included. Clearing
            ' hdnMessageId means a later Reply needs a grid message selected again.
            ASBToUserID.Text = ""
            ASBToUserID.SelectedValue = ""
            ASBDivision.Text = ""
            ASBDivision.SelectedValue = ""
            chkAlldivision.Checked = False
            chkAllExecutive.Checked = False
            txtSubject.Text = ""
            txtMessage.Text = ""
            If Type = 0 Then
                ASBDivision.Focus()
            Else
                txtSubject.Focus()
            End If
            ' This returns to list mode: Reply and Reset are shown and Clear is hidden. Send stays
            ' hidden, because Page_Load hides it on the next request.
            btnReply.Style.Add("display", "inline")
            btnReset.Style.Add("display", "inline")
            btnClear.Style.Add("display", "none")
            hdnMessageId.Value = ""

        Catch ex As Exception
            ' If Exception Occurs then display it
            hdnMessage.Value = Helper.FormatErrorMessage(ex, ErrorMsgFormat.JavaScript)
        Finally
            If Not Con Is Nothing Then Con.Close()
        End Try
        ' Called outside the Try, so the grid refreshes even after a failed send. Bind opens its
        ' own connection, and its exceptions are not caught here.
        Bind()
    End Sub

    ''' <summary>
    ''' Switches to compose-new mode without touching the database. Send and Clear are shown, while
    ''' Reply, Reply-send and Reset are hidden. The administrator's addressing fields are emptied,
    ''' and an executive gets sender and recipient prefilled.
    ''' </summary>
    Protected Sub btnReset_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnReset.Click
        Try

            If Type = 0 Then
                txtFrom.Text = "ADMIN"
                ASBToUserID.Text = ""
                ASBToUserID.SelectedValue = ""
                ASBDivision.Text = ""
                ASBDivision.SelectedValue = ""
                chkAlldivision.Checked = False
                chkAllExecutive.Checked = False
            Else
                txtFrom.Text = UserID
                txtTo.Text = "ADMIN"
                txtSubject.Focus()
            End If
            btnReply.Style.Add("display", "none")
            btnClear.Style.Add("display", "inline")
            btnSend.Style.Add("display", "inline")
            btnReplySend.Style.Add("display", "none")
            btnReset.Style.Add("display", "none")
            btnClear.Style.Add("left", "55px")
            txtMessage.Text = ""
            txtSubject.Text = ""
        Catch ex As Exception
            ' If Exception Occurs then display it
            hdnMessage.Value = Helper.FormatErrorMessage(ex, ErrorMsgFormat.JavaScript)
        End Try

    End Sub
    ''' <summary>
    ''' Needs hdnMessageId, which the code only clears and compares and never sets itself. Reply
    ''' mode shows btnReplySend and disables "all divisions", so a reply cannot use the
    ''' distributor-wide branch.
    ''' </summary>
    Private Sub btnReply_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnReply.Click
        Try
            If hdnMessageId.Value = "" Then
                hdnMessage.Value = "You Should Select Mail And Then Give Reply"
                Exit Sub
            End If
            chkAlldivision.Disabled = True
            If Type = 0 Then
                ' Visible removes the control from the rendered output entirely. The display
                ' styles used elsewhere only hide it.
                ASBToUserID.Visible = True
                ASBToUserID.Text = ""


                txtFrom.Text = "ADMIN"
            Else
                ASBToUserID.Visible = False
                txtTo.Visible = True
                txtFrom.Text = UserID

                txtTo.Text = "ADMIN"
                txtSubject.Focus()
            End If
            btnSend.Style.Add("display", "none")
            btnReplySend.Style.Add("display", "inline")
            btnReset.Style.Add("display", "none")
            btnClear.Style.Add("display", "inline")
            btnReply.Style.Add("display", "none")
            txtMessage.Text = ""
            txtSubject.Text = ""
        Catch ex As Exception
            ' If Exception Occurs then display it
            hdnMessage.Value = Helper.FormatErrorMessage(ex, ErrorMsgFormat.JavaScript)
        End Try

    End Sub
#End Region

#Region " Grid Events "
    ''' <summary>
    ''' The client sends the message id as the callback parameter, and the row's ViewState column is
    ''' set to 1. HtmlRowPrepared then stops colouring that row. The parameter is passed as text,
    ''' leaving conversion to the provider.
    ''' </summary>
    Public Sub ASPxGridView1_CustomCallback(ByVal sender As Object, ByVal e As DevExpress.Web.ASPxGridView.ASPxGridViewCustomCallbackEventArgs) Handles ASPxGridView1.CustomCallback
        Try
            Dim MessageId As Object = e.Parameters
            Dim cmd As Common.DbCommand
            cmd = Factory.CreateCommand(Con)
            cmd.Connection = Con
            cmd.CommandText = "Update MessageDetails SET ViewState=1 WHERE MessageID=@MessageID"
            AddParameter(cmd, "@MessageID", MessageId)
            ' Page_Load has closed Con after binding the grid.
            Con.Open()
            cmd.ExecuteNonQuery()
            Con.Close()
            chkAllExecutive.Checked = True
            If Type = 1 Then
                txtFrom.Text = ""
            End If
        Catch ex As Exception
            hdnMessage.Value = Helper.FormatErrorMessage(ex, ErrorMsgFormat.JavaScript)
        End Try
    End Sub
    Private Sub ASPxGridView1_DataBound(ByVal sender As Object, ByVal e As EventArgs) Handles ASPxGridView1.DataBound


    End Sub

  
    ''' <summary>
    ''' Works like btnSend_Click, but stores hdnMessageId as the parent id and offers no
    ''' distributor-wide branch. An early Exit Sub skips the Bind call at the end, although Finally
    ''' still closes Con.
    ''' </summary>
    Private Sub btnReplySend_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnReplySend.Click
        Try
            Con = Helper.GetConnection
            Con.ConnectionString = System.Configuration.ConfigurationManager.AppSettings("ConnectionString4SS")
            Con.Open()
            Dim frm As String = If(Type = 0, "ADMIN", UserID)
            Dim Subject As String = txtSubject.Text
            Dim Message As String = txtMessage.Text
            If hdnMessageId.Value = "" Then
                hdnMessage.Value = "You Should Select The Mail And Then Give Reply"
                Exit Sub
            End If
            ' The hidden field is converted with VB rules, so "42" becomes parent id 42.
            ' Non-numeric text throws, and the Catch below reports it.
            Dim MessageIdParent As Integer = hdnMessageId.Value
            Dim cmd As Common.DbCommand
            cmd = Factory.CreateCommand(Con)

            cmd.Connection = Con
            Dim DivisionCode As String
            Dim ToUserID As String
            Dim i As Integer
            If Type = 0 Then
                DivisionCode = ASBDivision.SelectedValue
            Else
                cmd.CommandText = "SELECT TOP 1 ED.DivisionCode FROM ExecutiveDistributorLink ED INNER JOIN ExecutiveRegister ER ON ER.ExecutiveID=ED.ExecutiveID WHERE " & _
                                  " DivisionCode IS NOT NULL " & _
                                  " AND ER.UserID=@UserID"
                AddParameter(cmd, "@UserID", frm)
                DivisionCode = cmd.ExecuteScalar()
            End If


            If DivisionCode <> "" Or chkAlldivision.Checked = True Then
                If Type = 0 Then
                    ' "All divisions" is disabled in reply mode. Any combination other than "all
                    ' executives" alone therefore goes to the single recipient typed in
                    ' ASBToUserID.
                    If chkAlldivision.Checked = False And chkAllExecutive.Checked = True Then

                        cmd.CommandText = "SELECT DISTINCT UserID FROM ExecutiveRegister ER INNER JOIN ExecutiveDistributorLink ED ON ER.ExecutiveID=ED.ExecutiveID WHERE ED.isApproved=1 AND ED.DivisionCode=@DivisionCode"
                        AddParameter(cmd, "@DivisionCode", DivisionCode)
                        Dim da As Common.DbDataAdapter
                        da = Factory.CreateAdapter(cmd)
                        Dim ds As DataSet
                        ds = New DataSet
                        da.Fill(ds)
                        If ds.Tables(0).Rows.Count > 0 Then
                            For i = 0 To ds.Tables(0).Rows.Count - 1
                                ToUserID = ds.Tables(0).Rows(i).Item("UserID")
                                SetInsertCommand(cmd, frm, ToUserID, Subject, Message, MessageIdParent, DivisionCode)
                                cmd.ExecuteNonQuery()
                            Next
                        End If

                        hdnMessage.Value = "Message has been Sent Successfully."
                       
                    Else
                        ToUserID = ASBToUserID.Text
                        SetInsertCommand(cmd, frm, ToUserID, Subject, Message, MessageIdParent, DivisionCode)
                        cmd.ExecuteNonQuery()
                        hdnMessage.Value = "Message has been Sent Successfully."
                    End If
                Else
                    frm = UserID
                    ToUserID = "ADMIN"
                    SetInsertCommand(cmd, frm, ToUserID, Subject, Message, MessageIdParent, DivisionCode)
                    cmd.ExecuteNonQuery()
                    hdnMessage.Value = "Message has been Sent Successfully."
                End If

            Else
                hdnMessage.Value = "Please Select Division And Executive"
            End If
            ASBDivision.Text = ""
            ASBDivision.SelectedValue = ""
            ' Leaving reply mode re-enables the "all divisions" box that btnReply_Click disabled.
            chkAlldivision.Disabled = False
            ASBToUserID.SelectedValue = ""
            ASBToUserID.Text = ""
            txtSubject.Text = ""
            txtMessage.Text = ""
            chkAllExecutive.Checked = False
            btnReset.Style.Add("display", "inline")
            btnReply.Style.Add("display", "inline")
            btnClear.Style.Add("display", "none")
            btnReplySend.Style.Add("display", "none")
            If Type = 0 Then
                ASBDivision.Focus()
            Else
                txtSubject.Focus()
            End If
            hdnMessageId.Value = ""
        Catch ex As Exception
            ' If Exception Occurs then display it
            hdnMessage.Value = Helper.FormatErrorMessage(ex, ErrorMsgFormat.JavaScript)
        Finally
            If Not Con Is Nothing Then Con.Close()
        End Try
        Bind()
    End Sub

    ''' <summary>
    ''' Clears compose fields and returns to list mode, with Reset and Reply shown and Clear hidden.
    ''' Unlike Reset, it leaves the display of btnSend and btnReplySend unchanged.
    ''' </summary>
    Private Sub btnClear_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClear.Click
        Try
            If Type = 0 Then
                txtFrom.Text = "ADMIN"
                ASBToUserID.Text = ""
                ASBToUserID.SelectedValue = ""
                ASBDivision.Text = ""
                ASBDivision.SelectedValue = ""
                chkAlldivision.Checked = False
                chkAllExecutive.Checked = False
                ASBDivision.Focus()
            Else
                txtFrom.Text = UserID
                txtTo.Text = "ADMIN"
                txtSubject.Focus()
            End If
            btnReset.Style.Add("display", "inline")
            btnReply.Style.Add("display", "inline")
            btnClear.Style.Add("display", "none")
            txtMessage.Text = ""
            txtSubject.Text = ""
        Catch ex As Exception
            ' If Exception Occurs then display it
            hdnMessage.Value = Helper.FormatErrorMessage(ex, ErrorMsgFormat.JavaScript)
        End Try
    End Sub


#Region " Row Prepared "

    ''' <summary>
    ''' Only data rows carry field values, so header, footer and other row types are skipped. Rows
    ''' whose ViewState is 0 are drawn blue, setting them apart until the callback marks them 1.
    ''' </summary>
    Public Sub ASPxGridView1_HtmlRowPrepared(ByVal sender As Object, ByVal e As DevExpress.Web.ASPxGridView.ASPxGridViewTableRowEventArgs) Handles ASPxGridView1.HtmlRowPrepared
        If e.RowType <> DevExpress.Web.ASPxGridView.GridViewRowType.Data Then
            Return
        End If
        Dim viewState As Integer = Convert.ToInt32(e.GetValue("ViewState"))
        If viewState = 0 Then
            e.Row.ForeColor = System.Drawing.Color.Blue
        End If

    End Sub
#End Region
   
    Private Sub ASPxGridView1_SelectionChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ASPxGridView1.SelectionChanged

    End Sub
#End Region

#End Region

End Class
