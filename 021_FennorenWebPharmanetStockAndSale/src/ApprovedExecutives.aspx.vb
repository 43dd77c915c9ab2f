Imports Fennoren.PNet.Data4Sql
Imports Fennoren.Web.PharmaNet
Imports DevExpress.Web


Imports System.Data.Common
Imports System.Configuration
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls

Partial Class ApprovedExecutives
    Inherits syraVan.BasePage


    ''' <summary>
    ''' Lists the executives approved for the signed-in supplier and manages which divisions each
    ''' executive is approved for. Page_Load checks the session, reads the isOldCustomer option
    ''' through the WCon connection, rebinds the division grid from the DataSet kept in
    ''' Session("DivisionTable"), and calls Bind to fill ASPxGridView1 from a stored procedure.
    ''' btnAdd_Click and grvDivisionName_RowDeleting edit that session DataSet, and the
    ''' grvDivisionName callback reloads it. btnUpdate_Click and btnDelete_Click write it in one
    ''' transaction on the ConnectionString4SS database, looping over every session row when
    ''' isOldcustomer is 0 and acting only on the ASBDivision choice otherwise. A shared web method
    ''' toggles an executive's active flag.
    ''' </summary>
    Private ED As ExecutiveDistributorLink
    Private Con As DbConnection
    Private WCode As String
    Private ExId As String
    Private Name As String
    Private Company As String
    Private Division As String
    Private Designation As String
    Private UserId As String
    Private EDA As ExecutiveDistributorLinkApproved
    Private Adp As DataAdapter
    Private Ds As DataSet
    Private Cmd As DbCommand
    Private i As Integer ' Row accessing
    Private DivisionTable As DataSet
    Private Dv As DataView
    Private ShowDivisionName As String
    Private WCon As DbConnection
    ''' <summary>
    ''' Page fields live for one request only, so isOldcustomer and WCode are reloaded in Page_Load,
    ''' which runs before every button and callback handler that reads them.
    ''' </summary>
    Private isOldcustomer As Integer = 0
    ''' <summary>
    ''' Shared by btnUpdate_Click and btnDelete_Click. It stays Nothing when a failure comes before
    ''' BeginTransaction, so their Catch blocks roll back only a transaction that was actually
    ''' begun.
    ''' </summary>
    Private Trans As DbTransaction
#Region "Page_Load Event"
    ''' <summary>
    ''' This function is used to GetApprovedExecutives Details
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        ' A request without a customer code discards the session and goes to the expiry page.
        ' Response.Redirect ends the response, so none of the code below runs for such a request.
        If Session("UniversalCustomerCode") = Nothing Then
            Session.Clear()
            Session.Abandon()
            Response.Redirect("../aspxpages/SessionExpire.aspx")
        End If

        Try
            ' WCon is used only to read option parameters. It is closed in the Finally below. Bind
            ' reopens it when it is already closed, as it is when a button handler calls Bind
            ' after Page_Load has finished.
            WCon = Helper.GetWSalConnection(Session("ConnectionKey"))
            WCon.Open()
            ' This is read on every request, postbacks included, because the update and delete
            ' handlers branch on it.
            isOldcustomer = Helper.GetOptionParamValue("isOldCustomer", WCon, Nothing)
            ' The website and login checks run only on the first load of the page. Postbacks skip
            ' them.
            If Page.IsPostBack = False Then
                '#########Website value get from DB to redirect Pharmanet or Wsal ################
                '#####Redirect Pharmanet########
                Dim query As String
                query = Helper.GetOptionParamValue("Website", WCon, Nothing)
                hdnIsOldCustomer.Value = isOldcustomer

                ' With this Website option value, a user name and a customer code starting with
                ' "W" are both required. For example, "W001" passes, while "C001" is redirected
                ' with t1=R.
                If query = "Pharmanet" Then
                    If Session("UserName") = "" Then
                        Response.Redirect("../htmlpages/LoginRequest.htm")
                    End If
                    If Not Left(Session("UniversalCustomerCode"), 1) = "W" Then
                        Response.Redirect("../htmlpages/LoginRequest.htm?t1=R")
                    End If
                End If
            End If
            ' The supplier code is copied into the WCode field and the hidden field on every
            ' request. The filters and stored procedure below depend on it.
            If Session("UniversalCustomerCode") <> "" Then
                WCode = Session("UniversalCustomerCode")
                hdnSupplierCode.Value = WCode
            End If

            ' ASP.NET session keys are case-insensitive, so "Divisiontable" is the same entry the
            ' other handlers write as "DivisionTable". Rebinding it on every request keeps the
            ' in-memory division edits visible across postbacks. Rows are shown newest ModifiedOn
            ' first.
            If Not Session("Divisiontable") Is Nothing Then
                DivisionTable = Session("Divisiontable")
                DivisionTable.Tables(0).AcceptChanges()
                DivisionTable.AcceptChanges()
                Dv = DivisionTable.Tables(0).DefaultView
                Dv.Table.AcceptChanges()
                Dv.Sort = "ModifiedOn DESC"

                Me.grvDivisionName.DataSource = Dv
                Me.grvDivisionName.DataBind()
            End If
            ' Bind runs on postbacks as well, so the main grid is refilled before any button
            ' handler acts. The update and delete handlers call it again afterwards.
            Call Bind()
        Catch ex As Exception
            ' Failures from Bind reach the page only as HTML in hdnMessage. They are not rethrown.
            hdnMessage.Value = Helper.FormatErrorMessage(ex, ErrorMsgFormat.Html)
        Finally
            If Not Con Is Nothing Then
                Con.Close()
            End If
            If Not WCon Is Nothing Then
                WCon.Close()
            End If
        End Try
    End Sub
#End Region
#Region "Bind"
    ''' <summary>
    ''' This Function is used to Bind DetailView
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub Bind()
        ' Records whether Bind itself opened WCon, so that it closes only a connection it opened.
        ' When called from Page_Load, WCon is already open and Page_Load closes it.
        Dim openedWCon As Boolean = False
        Try
            Con = Helper.GetConnection()
            ' The connection object comes from Helper. Its target database is set from the
            ' AppSettings key, not by Helper.
            Con.ConnectionString = ConfigurationManager.AppSettings("ConnectionString4SS")
            Con.Open()
            If WCon.State <> ConnectionState.Open Then
                WCon.Open()
                openedWCon = True
            End If
            ' The grid is bound only when both connections opened. The stored procedure needs Con,
            ' and the option lookup that picks the procedure needs WCon.
            If WCon.State = ConnectionState.Open AndAlso Con.State = ConnectionState.Open Then
                Me.ASPxGridView1.DataSource = GetApprovedExecutives(Con, WCode, WCon)
                Me.ASPxGridView1.DataBind()
            End If
        Catch ex As Exception
            ' The method name is joined directly to the message, so a failure reads like "Bind"
            ' followed by the original text. Callers see only an ApplicationException.
            Throw New ApplicationException("Bind" & ex.Message)
        Finally
            If Not Con Is Nothing Then
                Con.Close()
            End If
            If openedWCon Then
                WCon.Close()
            End If
        End Try
    End Sub
#End Region
#Region "ReadrxParams"

    ''' <summary>
    ''' This function is used to GetApprovedExecutives Details
    ''' </summary>
    ''' <param name="Con"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetApprovedExecutives(ByVal Con As DbConnection, ByVal WCode As String, ByVal WCon As DbConnection) As System.Data.DataSet
        Dim Adp As DataAdapter
        Dim Cmd As DbCommand
        Dim Ds As DataSet
        Try
            Cmd = Factory.CreateCommand(Con)
            Cmd.Connection = Con
            Cmd.CommandType = System.Data.CommandType.StoredProcedure
            Dim txtPDivName As String
            ' The PDivisionName option is read through WCon, while the procedure itself runs on
            ' Con, so both connections must be open here.
            txtPDivName = Helper.GetOptionParamValue("PDivisionName", WCon, Nothing)
            Dim PnDivisionName As String = txtPDivName
            ' An option value of "0" selects the division-number procedure. Any other value, such
            ' as "1", selects PnSp_AList4ApprovedExecutivesNew. Both procedures receive the single
            ' WCode parameter.
            If PnDivisionName = "0" Then
                Cmd.CommandText = "PnSp_DivNoList4ApprovedExecutives"
            Else
                Cmd.CommandText = "PnSp_AList4ApprovedExecutivesNew"
            End If
            Dim P1 As DbParameter
            P1 = Factory.CreateParameter(Con, "WCode", WCode)
            Cmd.Parameters.Add(P1)
            Adp = Factory.CreateAdapter(Cmd)
            Ds = New System.Data.DataSet()
            ' The adapter adds one table to the DataSet for each result set the procedure returns.
            Adp.Fill(Ds)
            Return Ds
        Catch ex As Exception
            Throw New ApplicationException("GetApprovedExecutives" & ex.Message)
        Finally
            Cmd.Dispose()
            Adp.Dispose()
            Ds.Dispose()
        End Try
    End Function
#End Region
#Region "GetValues"
    ''' <summary>
    ''' This function is used to GetValues
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub GetValues()
        Try
            ' hdnEmployeeDetails holds six pipe-separated fields in this order: id, name, company,
            ' division, designation, user id. For example, "12|Ann|Acme|North|Rep|ann" gives ExId
            ' "12". With fewer than six parts the indexing throws, and the error is rewrapped
            ' below.
            ExId = hdnEmployeeDetails.Value.Split("|")(0)
            Name = hdnEmployeeDetails.Value.Split("|")(1)
            Company = hdnEmployeeDetails.Value.Split("|")(2)
            Division = hdnEmployeeDetails.Value.Split("|")(3)
            Designation = hdnEmployeeDetails.Value.Split("|")(4)
            UserId = hdnEmployeeDetails.Value.Split("|")(5)
        Catch ex As Exception
            Throw New ApplicationException("GetValues" & ex.Message)
        End Try
    End Sub
#End Region
#Region "GetDivision"
    ''' <summary>
    ''' This function is used to GetDivision
    ''' </summary>
    ''' <param name="Con"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetDivision(ByVal Con As DbConnection) As System.Data.DataSet
        Dim Adp As DataAdapter
        Dim Cmd As DbCommand
        Dim Ds As DataSet
        Try
            Cmd = Factory.CreateCommand(Con)
            Cmd.Connection = Con
            Ds = New DataSet
            ' No CommandType is set, so the default Text type runs this SQL directly.
            Cmd.CommandText = "select Divisioncode,DivisionName from Divisions"
            Adp = Factory.CreateAdapter(Cmd)
            Adp.Fill(Ds)
            Return Ds
        Catch ex As Exception
            Throw ex
        Finally
            Cmd.Dispose()
            Adp.Dispose()
            Ds.Dispose()
        End Try
    End Function
#End Region
#Region "btnUpdate_Click Event"
    ''' <summary>
    ''' This Function is used to Update Button Click
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Protected Sub btnUpdate_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnUpdate.Click
        ' The session copy holds the divisions as edited through btnAdd_Click and
        ' grvDivisionName_RowDeleting. These edits are written to the database only here.
        DivisionTable = Session("DivisionTable")
        Try
            Dim ApprovedExecutivesNotFoundException As Fennoren.PNet.ExecutiveDistributorLinkApprovedNotFoundException
            Dim strDivisionCode As String
            Dim id As Integer
            Dim EDLink As ExecutiveDistributorLink
            Con = Helper.GetConnection()
            Con.ConnectionString = ConfigurationManager.AppSettings("ConnectionString4SS")
            Con.Open()

            ' The executive id is the first pipe-separated part of txtEID. A non-numeric value
            ' fails the Integer conversion before the transaction starts, so nothing is rolled
            ' back.
            id = txtEID.Value.Split("|")(0)
            Trans = Con.BeginTransaction

            ' In this mode each session row is checked. A division that already has an approved
            ' record is left as it is. A new record is created only when the lookup throws the
            ' not-found exception, and its RequestedOn and ApprovedOn are copied from the
            ' executive's ExecutiveDistributorLink.
            If isOldcustomer = 0 Then
                For i = 0 To DivisionTable.Tables(0).Rows.Count - 1
                    ' Item(1) is DivisionCode and Item(2) is DivisionName. This matches the column
                    ' order ModifiedOn, DivisionCode, DivisionName used by GetGridViewValues and
                    ' by Rows.Add in btnAdd_Click.
                    strDivisionCode = DivisionTable.Tables(0).Rows(i).Item(1)
                    Try
                        Me.EDA = New ExecutiveDistributorLinkApproved("DistributorCode='" & WCode & "' And ExecutiveID=" & id & " AND DivisionCode='" & Replace(strDivisionCode, "'", "''") & "'", Con, Trans)
                    Catch ApprovedExecutivesNotFoundException
                        Me.EDA = New ExecutiveDistributorLinkApproved(Con, Trans)
                        EDLink = New ExecutiveDistributorLink("ExecutiveID=" & id, Con, Trans)
                        EDA.RequestedOn = EDLink.RequestedOn
                        EDA.ApprovedOn = EDLink.ApprovedOn
                        EDA.IsApproved = True
                        EDA.ModifiedOn = DateTime.Now
                        EDA.ExecutiveID = id
                        EDA.DistributorCode = WCode
                        EDA.DivisionCode = strDivisionCode
                        EDA.DivisionName = DivisionTable.Tables(0).Rows(i).Item(2).ToString
                        EDA.Update()
                    End Try
                Next
            Else
                ' In this mode only the division picked in ASBDivision is handled. The existing
                ' record is found by hdnDivisionCode. If none exists, the exception reaches the
                ' outer Catch and the whole transaction rolls back.
                If ASBDivision.SelectedValue <> "" And ASBDivision.Text <> "" Then
                    Me.EDA = New ExecutiveDistributorLinkApproved("DistributorCode='" & WCode & "' And ExecutiveID=" & id & " AND DivisionCode='" & Replace(hdnDivisionCode.Value, "'", "''") & "'", Con, Trans)
                    EDLink = New ExecutiveDistributorLink("ExecutiveID=" & id, Con, Trans)
                    EDA.RequestedOn = EDLink.RequestedOn
                    EDA.ApprovedOn = EDLink.ApprovedOn
                    EDA.IsApproved = True
                    EDA.ModifiedOn = DateTime.Now
                    EDA.ExecutiveID = id
                    EDA.DistributorCode = WCode
                    ' The record found through hdnDivisionCode takes its code and name from the
                    ' ASBDivision selection.
                    EDA.DivisionCode = Me.ASBDivision.SelectedValue
                    EDA.DivisionName = Me.ASBDivision.Text
                    EDA.Update()
                End If
            End If
            Trans.Commit()
            hdnMessage.Value = "Successfully Updated.."
            ' An empty id takes the else branch of GetGridViewValues. That empties the division
            ' grid but leaves the session DataSet in place.
            GetGridViewValues("")
        Catch ex As Exception
            If Not Trans Is Nothing Then
                Trans.Rollback()
            End If
            hdnMessage.Value = Helper.FormatErrorMessage(ex, ErrorMsgFormat.Html)
        Finally
            If Not Con Is Nothing Then
                Con.Close()
            End If
        End Try
        ' These run after success and after failure alike. The main grid is reloaded and the edit
        ' fields are reset either way.
        Call Bind()
        Call Clear()
    End Sub
#End Region
#Region "btnDelete_Click Event"
    ''' <summary>
    ''' This Function is used to btnDelete Button Click 
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Protected Sub btnDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        ' Division codes are converted to Integer here. A non-numeric code in the session table
        ' throws, and the delete of the executive link rolls back with everything else.
        Dim DivisionCode As Integer
        Dim Id As Integer
        Try
            Con = Helper.GetConnection()
            Con.ConnectionString = ConfigurationManager.AppSettings("ConnectionString4SS")
            Con.Open()
            DivisionTable = Session("DivisionTable")
            Id = txtEID.Value.Split("|")(0)
            Trans = Con.BeginTransaction
            If isOldcustomer = 0 Then
                ' The executive's distributor link is deleted first, then the approved record for
                ' each session division. Divisions with no approved record are skipped through the
                ' empty not-found Catch.
                ED = New ExecutiveDistributorLink("DistributorCode='" & WCode & "' And ExecutiveID=" & Id, Con, Trans)
                ED.Delete()
                For i = 0 To DivisionTable.Tables(0).Rows.Count - 1
                    DivisionCode = DivisionTable.Tables(0).Rows(i).Item(1)
                    Try
                        Me.EDA = New ExecutiveDistributorLinkApproved("DistributorCode='" & WCode & "' And ExecutiveID=" & Id & " AND DivisionCode='" & DivisionCode & "'", Con, Trans)
                        EDA.Delete()
                    Catch notFound As Fennoren.PNet.ExecutiveDistributorLinkApprovedNotFoundException
                    End Try
                Next
            Else
                ED = New ExecutiveDistributorLink("DistributorCode='" & WCode & "' And ExecutiveID=" & Id, Con, Trans)
                ED.Delete()
                DivisionCode = ASBDivision.SelectedValue
                ' In this mode one approved record, chosen by hdnDivisionCode, is deleted. If it
                ' does not exist, the link delete above is rolled back as well.
                Me.EDA = New ExecutiveDistributorLinkApproved("DistributorCode='" & WCode & "' And ExecutiveID=" & Id & " AND DivisionCode='" & Replace(hdnDivisionCode.Value, "'", "''") & "'", Con, Trans)
                EDA.Delete()
            End If
            Trans.Commit()
            ' Clear runs only after a successful commit, whereas Bind below runs in every case.
            Call Clear()
            hdnMessage.Value = "Successfully Deleted.."
        Catch ex As Exception
            If Not Trans Is Nothing Then
                Trans.Rollback()
            End If
            hdnMessage.Value = Helper.FormatErrorMessage(ex, ErrorMsgFormat.Html)
        Finally
            If Not Con Is Nothing Then
                Con.Close()
            End If
        End Try
        Call Bind()
    End Sub
#End Region
#Region "Export"
    Private Sub Export(ByVal saveAs As Boolean)
        Try
            Dim format As String = ""
            Dim filename As String = ""
            ' The index picks the format: 0 gives PDF, 1 gives XLS and 2 gives RTF. Any other
            ' index writes nothing. The exporter writes the file straight into the response, and
            ' saveAs is passed on to it.
            Select Case ddlExportFormat.SelectedIndex
                Case 0
                    format = "application/pdf"
                    filename = "ApprovedExecutives"
                    Me.ASPxGridViewExporter1.WritePdfToResponse(filename, saveAs)
                Case 1
                    format = "application/ms-excel"
                    filename = "ApprovedExecutives"
                    Me.ASPxGridViewExporter1.WriteXlsToResponse(filename, saveAs)
                Case 2
                    format = "text/enriched"
                    filename = "ApprovedExecutives"
                    Me.ASPxGridViewExporter1.WriteRtfToResponse(filename, saveAs)
            End Select
        Catch ex As Exception
            hdnMessage.Value = Helper.FormatErrorMessage(ex, ErrorMsgFormat.Html)
        End Try
    End Sub
#End Region
#Region "btnOpen_Click Event"
    Protected Sub btnOpen_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOpen.Click
        Try
            ' Passes False to Export. btnSave_Click passes True, and that flag is the only
            ' difference between the two handlers.
            Export(False)
        Catch ex As Exception
            hdnMessage.Value = Helper.FormatErrorMessage(ex, ErrorMsgFormat.Html)
        End Try
    End Sub
#End Region
#Region "btnSave_Click Event"
    Protected Sub btnSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSave.Click
        Try
            Export(True)
        Catch ex As Exception
            hdnMessage.Value = Helper.FormatErrorMessage(ex, ErrorMsgFormat.Html)
        End Try
    End Sub
#End Region
#Region "Clear"
    ''' <summary>
    ''' This Function is Clear
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub Clear()
        ' Only the edit fields and Session("DivisionName") are reset. Session("DivisionTable") is
        ' kept, so the division grid can still show the previous rows on the next load.
        Try
            Me.txtName.Text = ""
            Me.txtCompany.Text = ""
            Me.txtDesignation.Text = ""
            txtDivision.Text = ""
            Me.lblUserID.Text = ""
            ASBDivision.Text = ""
            txtEID.Value = ""
            Session("DivisionName") = Nothing
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Sub
#End Region
#Region "grvDivisionName_CustomCallback"
    ''' <summary>
    ''' An id that is not Nothing, not empty and not the literal text "null" loads that executive's
    ''' approved divisions. Any other id only clears the grid. The loaded DataSet replaces
    ''' Session("DivisionTable"), so unsaved adds and removals are dropped.
    ''' </summary>
    Private Sub GetGridViewValues(ByVal ExId As String)
        Try
            If ExId IsNot Nothing AndAlso ExId <> "" AndAlso ExId <> "null" Then
                Con = Helper.GetConnection()
                Con.ConnectionString = ConfigurationManager.AppSettings("ConnectionString4SS")
                Con.Open()
                Me.Cmd = Factory.CreateCommand(Con)
                Me.Cmd.Connection = Con
                ' The filter uses ExecutiveID alone, quoted as text with single quotes doubled.
                ' The column order chosen here is the one that btnUpdate_Click and btnAdd_Click
                ' index into.
                Me.Cmd.CommandText = "select ModifiedOn,DivisionCode,DivisionName from ExecutivedistributorLinkApproved where ExecutiveID='" & Replace(ExId, "'", "''") & "' Order BY ModifiedOn Desc"
                Adp = Factory.CreateAdapter(Cmd)
                Ds = New DataSet
                Adp.Fill(Ds)
                Session("DivisionTable") = Ds
                Me.grvDivisionName.DataSource = Session("DivisionTable")
                Me.grvDivisionName.DataBind()
                ASBDivision.Text = ""
            Else
                Me.grvDivisionName.DataSource = Nothing
                Me.grvDivisionName.DataBind()
            End If
        Catch ex As Exception
            Throw New ApplicationException("GetGridViewValues" & ex.Message)
        Finally
            ' Adp and Cmd are page fields. In the branch that skips the query they are still
            ' Nothing, hence the checks.
            If Not Adp Is Nothing Then
                Adp.Dispose()
            End If
            If Not Me.Cmd Is Nothing Then
                Me.Cmd.Dispose()
            End If
            If Not Con Is Nothing Then
                Con.Close()
            End If
        End Try
    End Sub
#End Region
    Private Sub grvDivisionName_CustomCallback(ByVal sender As Object, ByVal e As DevExpress.Web.ASPxGridView.ASPxGridViewCustomCallbackEventArgs) Handles grvDivisionName.CustomCallback
        Try
            ' The callback's own argument is not read. The executive id comes from the first
            ' pipe-separated part of txtEID.
            ExId = txtEID.Value.Split("|")(0)
            GetGridViewValues(ExId)
        Catch ex As Exception
            Throw New ApplicationException("grvDivisionName_CustomCallback" & ex.Message)
        End Try
    End Sub
#Region "grvDivisionName_RowDeleting"
    Protected Sub grvDivisionName_RowDeleting(ByVal sender As Object, ByVal e As DevExpress.Web.Data.ASPxDataDeletingEventArgs) Handles grvDivisionName.RowDeleting
        Dim Eid As String
        Dim DivisionCode As String
        Try
            Con = Helper.GetConnection()
            Con.ConnectionString = ConfigurationManager.AppSettings("ConnectionString4SS")
            Con.Open()
            Eid = txtEID.Value.Split("|")(0)
            If e.Keys.Count > 0 Then
                ' Cancelling stops the grid's own delete. The row is instead removed from the
                ' session DataSet, and the matching database record is deleted directly below.
                e.Cancel = True
                DivisionCode = e.Keys(grvDivisionName.KeyFieldName)
                DivisionTable = Session("DivisionTable")
                Dim row As DataRow
                For Each row In DivisionTable.Tables(0).Rows
                    ' Only the first row with that code is removed. Exit For is also required
                    ' because removing a row while the For Each continues would invalidate the
                    ' enumeration.
                    If row("DivisionCode") = DivisionCode Then
                        DivisionTable.Tables(0).Rows.Remove(row)
                        Exit For
                    End If
                Next
                DivisionTable.Tables(0).AcceptChanges()
                DivisionTable.AcceptChanges()
                Dv = DivisionTable.Tables(0).DefaultView()
                Dv.Sort = "ModifiedOn DESC"
                Dv.Table.AcceptChanges()
                Me.grvDivisionName.DataSource = Dv
                Me.grvDivisionName.DataBind()
                Session("DivisionTable") = DivisionTable
                Try

                    ' This delete runs outside any transaction, so it takes effect at once. When
                    ' no record exists, the empty Catch leaves the row removed only from the
                    ' session copy.
                    Me.EDA = New ExecutiveDistributorLinkApproved("DistributorCode='" & WCode & "' And ExecutiveID=" & CInt(Eid) & " AND DivisionCode='" & Replace(DivisionCode, "'", "''") & "'", Con)
                    EDA.Delete()
                    Con.Close()
                    ' Bind assigns a new connection to Con and closes it. The Finally below then
                    ' closes that connection again, and Close on a closed connection does nothing.
                    Call Bind()
                Catch ApprovedExecutivesNotFoundException As Fennoren.PNet.ExecutiveDistributorLinkApprovedNotFoundException
                End Try
            End If
        Catch ex As Exception
            Throw New ApplicationException("grvDivisionName_RowDeleting" & ex.Message)
        Finally
            If Not Con Is Nothing Then
                Con.Close()
            End If
        End Try
    End Sub
#End Region
#Region "btnAdd_Click"
    Protected Sub btnAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        Try
            Dim strShowDivisionName As String = ASBDivision.Text
            Dim Divisioncode As String = ASBDivision.SelectedValue
            Dim ModifiedOn As DateTime = DateTime.Now
            Dim dsDivision As New DataSet
            dsDivision = Session("DivisionTable")
            ' This stops the same division from being added twice. For example, with code 5
            ' already in the table, Select("DivisionCode='5'") returns one row and only the
            ' message is set.
            Dim DivisionList() As DataRow = dsDivision.Tables(0).Select("DivisionCode='" & Divisioncode & "'")
            If DivisionList.Count > 0 Then
                hdnMessage.Value = "Division name already selected"
            Else
                ' The values follow the table's column order: ModifiedOn, DivisionCode,
                ' DivisionName. The row exists only in the session DataSet until btnUpdate_Click
                ' writes it.
                dsDivision.Tables(0).Rows.Add(ModifiedOn, Divisioncode, strShowDivisionName)
                dsDivision.Tables(0).AcceptChanges()
                dsDivision.AcceptChanges()
                Dv = dsDivision.Tables(0).DefaultView()
                Dv.Sort = "ModifiedOn DESC"
                Dv.Table.AcceptChanges()
                Me.grvDivisionName.DataSource = Dv
                Me.grvDivisionName.DataBind()
                btnAdd.Enabled = True
                btnUpdate.Enabled = True
                btnDelete.Enabled = True
                ASBDivision.Text = ""
                ' Refills the executive fields from the pipe-separated hidden value, so the form
                ' keeps showing the selected executive after this postback.
                GetValues()
                txtName.Text = Name
                txtCompany.Text = Company
                txtDesignation.Text = Designation
                txtDivision.Text = Division
                lblUserID.Text = UserId
            End If

        Catch ex As Exception
            Throw New ApplicationException("btnAdd_Click" & ex.Message)
        End Try
    End Sub
#End Region

#Region " GET IS Active "
    ''' <summary>
    ''' Carries the active flag from CustomColumnDisplayText to CustomButtonInitialize. The button
    ''' image uses whatever value the latest UserID display-text call left here.
    ''' </summary>
    Dim imgIsActive As Boolean
    Private Sub ASPxGridView1_CustomCallback1(ByVal sender As Object, ByVal e As DevExpress.Web.ASPxGridView.ASPxGridViewCustomCallbackEventArgs) Handles ASPxGridView1.CustomCallback
        Try
        Catch ex As Exception
            Throw New ApplicationException("ASPxGridView1_CustomCallback1")
        End Try
    End Sub

    Public Sub ASPxGridView1_CustomColumnDisplayText(ByVal sender As Object, ByVal e As DevExpress.Web.ASPxGridView.ASPxGridViewColumnDisplayTextEventArgs) Handles ASPxGridView1.CustomColumnDisplayText
        Try
            If (e.Column.FieldName = "UserID") Then
                ' The UserID value ends with a one-character flag. For example, "ann1" sets the
                ' flag to True and displays "ann", while "ann0" gives False. An empty value makes
                ' Substring throw, which is rewrapped below.
                imgIsActive = CBool(e.Value.ToString().Substring(e.Value.ToString().Length - 1, 1))
                e.DisplayText = e.Value.ToString().Substring(0, e.Value.ToString().Length - 1)
            End If
        Catch ex As Exception
            Throw New ApplicationException("ASPxGridView1_CustomColumnDisplayText" & ex.Message)
        End Try
    End Sub

    Protected Sub ASPxGridView1_CustomButtonInitialize(ByVal sender As Object, ByVal e As DevExpress.Web.ASPxGridView.ASPxGridViewCustomButtonEventArgs) Handles ASPxGridView1.CustomButtonInitialize
        Try
            ' Check.png is shown for an active executive and Uncheck.png otherwise.
            If imgIsActive = True Then
                e.Button.Image.Url = "../images/Check.png"
            Else
                e.Button.Image.Url = "../images/Uncheck.png"
            End If
        Catch ex As Exception
            Throw New ApplicationException("ASPxGridView1_CustomButtonInitialize" & ex.Message)
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' The parameter is a JSON object text such as {"ExecutiveId":"42"}, read into a Hashtable. The
    ''' ExecutiveId key is converted with CInt, so 42 loads executive 42.
    ''' </summary>
    <System.Web.Services.WebMethod()>
    Public Shared Function UpdateIsActive(ByVal ExecutiveId As String) As String
        Dim message As String
        Dim dbCon As DbConnection
        Dim Er As ExecutiveRegister
        Dim SerilizeData As System.Web.Script.Serialization.JavaScriptSerializer
        Dim ht As Hashtable
        Try
            SerilizeData = New System.Web.Script.Serialization.JavaScriptSerializer
            ht = SerilizeData.Deserialize(Of Hashtable)(ExecutiveId)
            dbCon = Helper.GetConnection
            dbCon.ConnectionString = ConfigurationManager.AppSettings("ConnectionString4SS")
            dbCon.Open()

            Er = New ExecutiveRegister("Executiveid=" & CInt(ht("ExecutiveId")), dbCon)
            Er.ExecutiveID = CInt(ht("ExecutiveId"))

            ' Flips 1 to 0 and 0 to 1. Any other stored value is left unchanged but is still saved
            ' by Update.
            If Er.IsActive = 1 Then
                Er.IsActive = 0
            ElseIf Er.IsActive = 0 Then
                Er.IsActive = 1
            End If
            Er.Update()
            message = "Success"
        Catch ex As Exception
            message = ex.Message & " UpdateIsActive"
        Finally
            ' dbCon is still Nothing when deserializing or GetConnection failed, so there is
            ' nothing to close.
            If Not dbCon Is Nothing Then
                dbCon.Close()
            End If
            ' The message is written into the HTTP response and also returned. On failure it is
            ' the exception text followed by " UpdateIsActive".
            HttpContext.Current.Response.Write(message)
        End Try
        Return message
    End Function


End Class
