Imports Microsoft.VisualBasic
Imports System
Imports System.Data
Imports System.Data.Common
Imports Fennoren.Web.PharmaNet
Imports Fennoren.PNet
Imports Fennoren.PNet.Data4Sql

Imports Fennoren
Imports System.Data.SqlClient
Imports System.Configuration
Imports System.Web
Imports System.Net.Mail
Partial Public Class PendingApproval
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' ED holds the pending executive–distributor link row. Reject deletes it, and Accept marks it
    ''' approved.
    ''' </summary>
    Dim ED As ExecutiveDistributorLink
    ''' <summary>
    ''' ER is the executive's register row. Accept sets it active inside the transaction, then reads
    ''' it again for the executive's name and email.
    ''' </summary>
    Dim ER As ExecutiveRegister
    Dim Con As DbConnection
    ''' <summary>
    ''' WCode comes from Session("UniversalCustomerCode") in Page_Load, which runs before any click
    ''' handler. It serves as the distributor code in every record filter and every stored-procedure
    ''' parameter on this page.
    ''' </summary>
    Dim WCode As String
    Dim EID As Int32

    ''' <summary>
    ''' ExecMailAdd, ExecName and WName are filled at the end of btnAccept_Click, and SendMail reads
    ''' them.
    ''' </summary>
    Dim ExecMailAdd As String
    Dim ExecName As String
    Dim PR As PNetRegister
    Dim WName As String

    'Added 01022013
    Dim Cmd As DbCommand
    Dim Adp As DbDataAdapter
    Dim Ds As DataSet
    Dim Param As DbParameter
    ''' <summary>
    ''' DivisionTable holds the divisions chosen for the executive, with columns DivisionCode and
    ''' DivisionName. It is kept across postbacks in Session("DivisionTable1"), and Accept reads
    ''' column 0 as the code and column 1 as the name.
    ''' </summary>
    Dim DivisionTable As New DataTable

    Dim EDA As ExecutiveDistributorLinkApproved
    Dim Trans As DbTransaction
    Dim i As Int32
    Dim Name As String
    Dim ComapnyName As String
    Dim Designation As String
    Dim Division As String
    Dim UserID As String
    Dim ExecutiveId As String
    Dim DivisionDataset As DataSet
    ''' <summary>
    ''' isOldCustomer is reloaded from the option parameter on every Page_Load, so the click
    ''' handlers see the current value. 0 selects the multi-division grid path in Accept, and 1
    ''' selects the single division from ASBDivision.
    ''' </summary>
    Dim isOldCustomer As Int32 = 0

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim Errchk As String = "1"
        ' Response.Redirect with one argument ends the response, so nothing below runs for an
        ' expired session.
        If Session("UniversalCustomerCode") = Nothing Then
            Session.Clear()
            Session.Abandon()
            Response.Redirect("../aspxpages/SessionExpire.aspx")
        End If
        Dim WConn As DbConnection = Nothing
        Try
            If Session("UniversalCustomerCode") <> "" Then
                WCode = CType(Session("UniversalCustomerCode"), String)
                hdnSupplierCode.Value = WCode
            End If
            ' This connection is used only for option-parameter lookups and is closed in Finally.
            WConn = CType(Helper.GetWSalConnection((Session("ConnectionKey"))), DbConnection)
            WConn.Open()
            isOldCustomer = CType(Helper.GetOptionParamValue("isOldCustomer", WConn, Nothing), Integer)
            hdnIsOldCustomer.Value = CType(isOldCustomer, String)
            ' Only on the first load of the Pharmanet site, a user without a UserName, or whose
            ' customer code does not start with "W", is sent to the login page; t1=R marks the
            ' second case.
            If Not Page.IsPostBack Then
                If Helper.GetOptionParamValue("Website", WConn, Nothing) = "Pharmanet" Then
                    If Session("UserName") = "" Then
                        Response.Redirect("../htmlpages/LoginRequest.htm")
                    End If
                    If Left(CType(Session("UniversalCustomerCode"), String), 1) <> "W" Then
                        Response.Redirect("../htmlpages/LoginRequest.htm?t1=R")
                    End If
                End If
            End If

            ' Errchk records the last stage reached, and its value is appended to hdnMessage on
            ' failure. For example, "Errchk=1" means the failure came before Bind was started.
            Errchk = "0.1"
            ' Bind must come first because it opens the page-level Con, and
            ' GetLastApprovedExecutive uses Con without opening it.
            Bind()
            Errchk = "2"
            GetLastApprovedExecutive()
            Errchk = "3"
        Catch ex As Exception
            hdnMessage.Value = ex.Message + "Errchk=" & Errchk
        Finally
            If Not WConn Is Nothing Then
                WConn.Close()
            End If
            ' The Con that Bind opened is closed here, and each click handler opens its own
            ' connection afterwards.
            If Not Con Is Nothing Then
                Con.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Deletes the pending link for the executive in txtEID and this distributor inside a
    ''' transaction, then resets the form and rebinds the grid. On any error it rolls back and
    ''' rethrows.
    ''' </summary>
    Protected Sub btnReject_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnReject.Click
        Try
            Con = CType(Helper.GetConnection, DbConnection)
            Con.ConnectionString = ConfigurationManager.AppSettings("ConnectionString4SS")
            Con.Open()
            Trans = Con.BeginTransaction
            ' An empty or non-numeric txtEID throws here, after the transaction has begun, so the
            ' Catch rolls it back.
            EID = CType(txtEID.Value, Int32)
            ED = New ExecutiveDistributorLink("ExecutiveID=" & EID & " and DistributorCode='" & WCode & "'", Con, Trans)
            ED.Delete()
            Trans.Commit()
            hdnMessage.Value = "The Selected Executive is  Rejected..."
            Clear()
            ' Con is still open at this point, so Bind reuses it instead of opening a new
            ' connection.
            Bind()

        Catch ex As Exception
            If Not Trans Is Nothing Then
                Trans.Rollback()
            End If
            Throw ex
        Finally
            If Not Con Is Nothing Then
                Con.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Approves the selected executive in one transaction: it writes approved-link rows, marks the
    ''' pending link approved and activates the executive register. After the commit it resets the
    ''' UI and reads the executive and wholesaler details for the acceptance mail.
    ''' </summary>
    Protected Sub btnAccept_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAccept.Click
        Try
            ' The division list was built by btnAdd_Click and survives postbacks only through the
            ' session.
            DivisionTable = CType(Session("DivisionTable1"), DataTable)
            EID = CType(txtEID.Value, Int32)
            Con = CType(Helper.GetConnection, DbConnection)
            Con.ConnectionString = ConfigurationManager.AppSettings("ConnectionString4SS")
            Con.Open()
            ' When isOldCustomer is 0, each chosen division gets its own approved-link row, and
            ' the pending link takes the first division's code.
            If isOldCustomer = 0 Then
                If DivisionTable Is Nothing OrElse DivisionTable.Rows.Count = 0 Then
                    hdnMessage.Value = "Must Choose The Division name"
                    Exit Sub
                Else
                    Trans = Con.BeginTransaction
                    ' ED1 is read only so that every approved row carries the original RequestedOn
                    ' of the request.
                    Dim ED1 As New ExecutiveDistributorLink("ExecutiveID=" & EID & " and DistributorCode='" & WCode & "'", Con, Trans)
                    ' For example, two chosen divisions D1 and D2 produce two approved rows with
                    ' the same ExecutiveID and DistributorCode, one for D1 and one for D2.
                    For i = 0 To DivisionTable.Rows.Count - 1
                        EDA = New ExecutiveDistributorLinkApproved(Con, Trans)
                        EDA.RequestedOn = ED1.RequestedOn
                        EDA.ExecutiveID = CType(txtEID.Value, Int32)
                        EDA.DistributorCode = WCode
                        EDA.IsApproved = True
                        EDA.ApprovedOn = Date.Now
                        EDA.DivisionCode = CType(DivisionTable.Rows(i).Item(0), String)
                        EDA.DivisionName = DivisionTable.Rows(i).Item(1).ToString()
                        EDA.Update()
                    Next i

                    ' The pending link is reloaded and stamped with Rows(0), so with D1 and D2
                    ' chosen it records D1.
                    ED = New ExecutiveDistributorLink("ExecutiveID=" & EID & " and DistributorCode='" & WCode & "'", Con, Trans)
                    ED.IsApproved = True
                    ED.ApprovedOn = Date.Now
                    ED.DivisionCode = CType(DivisionTable.Rows(0).Item(0), String)
                    ED.Update()


                    ' Activation shares the transaction, so the link approval and the activation
                    ' commit or fail together.
                    ER = New ExecutiveRegister("ExecutiveID=" & EID, Con, Trans)
                    ER.IsActive = CType(1, Byte)
                    ER.Update()
                    Trans.Commit()
                End If
            ElseIf isOldCustomer = 1 Then
                ' The division counts as missing only when the picker text is empty and its
                ' selected value equals zero.
                Dim IsDivisionnameNotExist As Int32

                If ASBDivision.Text = "" AndAlso ASBDivision.SelectedValue = 0.0 Then
                    IsDivisionnameNotExist = 1
                Else
                    IsDivisionnameNotExist = 0
                End If

                If IsDivisionnameNotExist = 1 Then
                    hdnMessage.Value = "Must Choose The Division name"
                    Exit Sub
                Else
                    ' With the old-customer flag set, one approved row is written and the pending
                    ' link records the division selected in ASBDivision.
                    Trans = Con.BeginTransaction
                    EDA = New ExecutiveDistributorLinkApproved(Con, Trans)
                    Dim ED1 As New ExecutiveDistributorLink("ExecutiveID=" & EID & " and DistributorCode='" & WCode & "'", Con, Trans)
                    EDA.RequestedOn = ED1.RequestedOn
                    EDA.ExecutiveID = CType(txtEID.Value, Int32)
                    EDA.DistributorCode = WCode
                    EDA.IsApproved = True
                    EDA.ApprovedOn = Date.Now
                    EDA.DivisionCode = ASBDivision.SelectedValue
                    EDA.DivisionName = ASBDivision.Text
                    EDA.Update()
                    ED = New ExecutiveDistributorLink("ExecutiveID=" & EID & " and DistributorCode='" & WCode & "'", Con, Trans)
                    ED.IsApproved = True
                    ED.ApprovedOn = Date.Now
                    ED.DivisionCode = ASBDivision.SelectedValue
                    ED.Update()


                    ER = New ExecutiveRegister("ExecutiveID=" & EID, Con, Trans)
                    ER.IsActive = CType(1, Byte)
                    ER.Update()
                    Trans.Commit()
                End If
            End If

            ' After the commit, the page disables the buttons, empties the division grid and drops
            ' the session list, so the next executive starts with no divisions.
            btnAdd.Enabled = False
            btnReject.Enabled = False
            grvDivisionName.DataSource = ""
            grvDivisionName.DataBind()
            hdnMessage.Value = "The Selected Executive  is  Accepted..."
            hdnEmployeeDetails.Value = ""
            Clear()
            Session("DivisionTable1") = Nothing

            ' Con is still open here, so Bind reuses it.
            Bind()
            '---Get the Exceutive details
            ER = New ExecutiveRegister("ExecutiveID= " & EID, Con)
            ExecMailAdd = ER.EmailID
            ExecName = ER.Name

            '----Get the Wholesaler name
            PR = New PNetRegister("UniversalCustomerCode='" & WCode & "'", Con)
            WName = PR.SubscriberName
        Catch ex As Exception
            ' After Commit the transaction no longer has a Connection, so a failure in the reads
            ' that follow does not try to roll back the finished transaction. On the early "Must
            ' Choose" exits, Trans is still Nothing.
            If Not Trans Is Nothing AndAlso Not Trans.Connection Is Nothing Then
                Trans.Rollback()
            End If
            hdnMessage.Value = Helper.FormatErrorMessage(ex, ErrorMsgFormat.SingleLine)
        Finally
            If Not Con Is Nothing Then
                Con.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Builds an HTML body that names the executive and the wholesaler, then sends it through the
    ''' SMTP host on localhost to ExecMailAdd. It depends on the fields set at the end of
    ''' btnAccept_Click.
    ''' </summary>
    Private Sub SendMail()
        Try

            Dim MailClient As New SmtpClient

            Dim Msg As New MailMessage()
            Dim Body As String

            Body = "<html>" & "Dear " & "" & ExecName & " <br />" & " Your Request has been Accepted by "
            Body += "the Wholesaler " + WName + ".<br>"
            MailClient.Host = "localhost"
            Dim FromMail As New MailAddress("info@fennoren.example", "Fennoren-PharmaNetwork")
            Msg.From = FromMail
            Msg.To.Add(ExecMailAdd)
            Msg.Subject = "Fennoren-PharmaNetwork Registration"
            Msg.IsBodyHtml = True
            Msg.Body = Body
            MailClient.Send(Msg)


        Catch ex As Exception
            Throw ex

        End Try
    End Sub

    ''' <summary>
    ''' Blanks the executive detail boxes and the division picker; clearing txtEID leaves no
    ''' executive selected.
    ''' </summary>
    Private Sub Clear()
        Try
            txtName.Text = ""
            txtDesignation.Text = ""
            txtDivision.Text = ""
            txtCompany.Text = ""
            txtEID.Value = ""
            lblUserID.Text = ""
            'Added 29012013
            ASBDivision.Text = ""
            ASBDivision.SelectedValue = ""
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' hdnEmployeeDetails holds name|company|division|designation|userID. For example, "A|B|C|D|E"
    ''' puts "A" in txtName and "E" in lblUserID, and a value with fewer than five parts throws.
    ''' </summary>
    Private Sub TextBoxBind()
        Try
            Dim MyStr As String
            MyStr = ExecutiveId
            txtName.Text = hdnEmployeeDetails.Value.Split("|")(0)
            txtCompany.Text = hdnEmployeeDetails.Value.Split("|")(1)
            txtDivision.Text = hdnEmployeeDetails.Value.Split("|")(2)
            txtDesignation.Text = hdnEmployeeDetails.Value.Split("|")(3)
            lblUserID.Text = hdnEmployeeDetails.Value.Split("|")(4)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Failures are shown in hdnMessage instead of being thrown, so Page_Load carries on to
    ''' GetLastApprovedExecutive.
    ''' </summary>
    Private Sub Bind()
        Try
            If Con Is Nothing OrElse Con.State <> ConnectionState.Open Then
                Con = CType(Helper.GetConnection, DbConnection)
                Con.ConnectionString = ConfigurationManager.AppSettings("ConnectionString4SS")
                Con.Open()
            End If
            ASPxGridView1.DataSource = GetExecutives(Con, WCode)
            ASPxGridView1.DataBind()
        Catch ex As Exception
            hdnMessage.Value = Helper.FormatErrorMessage(ex, ErrorMsgFormat.SingleLine)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the hidden last-approved fields from the first row that PnSp_LastApprovedExecutive
    ''' returns. An empty result throws at Rows(0), the empty Catch swallows it, and the fields keep
    ''' their prior values.
    ''' </summary>
    Private Sub GetLastApprovedExecutive()
        Try
            Cmd = Factory.CreateCommand(Con)
            Cmd.Connection = Con
            Cmd.CommandType = CommandType.StoredProcedure
            Cmd.CommandText = "PnSp_LastApprovedExecutive"
            Param = Factory.CreateParameter(Con, "WCode", WCode)
            Cmd.Parameters.Add(Param)
            Adp = Factory.CreateAdapter(Cmd)
            Ds = New DataSet
            Adp.Fill(Ds)
            If Not Ds Is Nothing Then
                hdnLastApprovedDivision.Value = Ds.Tables(0).Rows(0)("DivisionName").ToString()
                hdnLastApprovedName.Value = Ds.Tables(0).Rows(0)("Name").ToString()
            End If
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Runs PnSp_AList4Executives for the given distributor code on a connection the caller has
    ''' opened; this function does not open or close that connection.
    ''' </summary>
    Public Shared Function GetExecutives(ByVal Con As DbConnection, ByVal WCode As String) As DataSet
        Dim Cmd As DbCommand
        Dim Adp As DbDataAdapter
        Dim Ds As DataSet
        Dim Param As DbParameter
        Try
            Cmd = Factory.CreateCommand(Con)
            Cmd.Connection = Con
            Cmd.CommandType = CommandType.StoredProcedure
            Cmd.CommandText = "PnSp_AList4Executives"
            Param = Factory.CreateParameter(Con, "WCode", WCode)
            Cmd.Parameters.Add(Param)
            Adp = Factory.CreateAdapter(Cmd)
            Ds = New DataSet
            Adp.Fill(Ds)
            Return Ds

        Catch ex As Exception
            Throw
        Finally
            If Not Cmd Is Nothing Then Cmd.Dispose()
            If Not Adp Is Nothing Then Adp.Dispose()
            If Not Ds Is Nothing Then Ds.Dispose()

        End Try
    End Function

    ''' <summary>
    ''' Adds the division chosen in ASBDivision to the session division list, skipping codes already
    ''' present, and shows the list in grvDivisionName.
    ''' </summary>
    Protected Sub btnAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAdd.Click

        Try

            If ASBDivision.Text = "" Then
                hdnMessage.Value = "Please Choose Any Division"
            Else

                Dim DivisionCode As String
                Dim DivisionName As String

                DivisionCode = ASBDivision.SelectedValue
                DivisionName = ASBDivision.Text

                If Session("DivisionTable1") Is Nothing Then
                    ' The columns are created only when the session holds no list yet, because
                    ' DivisionTable starts as a new empty table on every request.
                    DivisionTable.Columns.Add("DivisionCode", GetType(String))
                    DivisionTable.Columns.Add("DivisionName", GetType(String))
                    DivisionTable.Rows.Add(New Object() {DivisionCode, DivisionName})

                    Session("DivisionTable1") = DivisionTable
                Else
                    DivisionTable = CType(Session("DivisionTable1"), System.Data.DataTable)

                    Dim filter1 As String = String.Format("DivisionCode= '{0}'", _
                                                                      DivisionCode)

                    ' Duplicates are matched by code. Adding D1 twice shows "already selected" and
                    ' keeps a single D1 row.
                    Dim matchRowCount As Integer = DivisionTable.Select(filter1).Count
                    If matchRowCount > 0 Then
                        hdnMessage.Value = "Division name already selected"
                    Else
                        DivisionTable.Rows.Add(New Object() {DivisionCode, DivisionName})
                        Session("DivisionTable1") = DivisionTable
                    End If
                End If
                grvDivisionName.DataSource = DivisionTable
                grvDivisionName.DataBind()

                ' Clearing the picker text makes the next add start from an empty choice.
                ASBDivision.Text = ""
                btnAccept.Enabled = True
                btnReject.Enabled = True
                btnAdd.Enabled = True
            End If
            ' Runs on every add postback, including when no division was chosen, so the
            ' executive's details stay in the text boxes.
            TextBoxBind()
        Catch ex As Exception
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' Cancels the grid's own delete and removes the row with the matching DivisionCode from the
    ''' session list, then rebinds the grid. A key that is not in the list throws at Select(...)(0),
    ''' the empty Catch swallows it, and the list is left unchanged.
    ''' </summary>
    Protected Sub grvDivisionName_RowDeleting(ByVal sender As Object, ByVal e As DevExpress.Web.Data.ASPxDataDeletingEventArgs) Handles grvDivisionName.RowDeleting
        Try
            If e.Keys.Count > 0 Then
                e.Cancel = True
                DivisionTable = CType(Session("DivisionTable1"), System.Data.DataTable)
                Dim DivisionCode As String
                DivisionCode = CType(e.Keys(grvDivisionName.KeyFieldName), String)
                Dim Filter As String
                Filter = "DivisionCode='" & DivisionCode & "'"

                DivisionTable.Rows.Remove(DivisionTable.Select(Filter)(0))
                DivisionTable.AcceptChanges()
                grvDivisionName.DataSource = DivisionTable
                grvDivisionName.DataBind()
                Session("DivisionTable1") = DivisionTable

            End If
        Catch ex As Exception
        End Try

    End Sub
End Class
