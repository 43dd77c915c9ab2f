Imports System.Data
Imports System.Data.SqlClient
Imports Fennoren
Imports Fennoren.PNet.Data4Sql
Imports Fennoren.Web.PharmaNet
Imports System.Configuration
Imports System.Collections.Generic
Imports System.Linq

''' <summary>
''' Page that lets the logged-in distributor manage which divisions each executive is approved for.
''' ASPxGridView1 lists the approved executives, and grvDivisionName shows the division list of the
''' executive whose id is in txtEID. That list is kept in Session("DivisionTable"): Add changes only
''' the session copy, Update writes it to the database, and Delete removes the executive's link and
''' approval rows.
''' </summary>
Public Class ApprovedExecutivesNew
    Inherits System.Web.UI.Page

    Protected WithEvents style As Global.System.Web.UI.HtmlControls.HtmlLink
    Protected WithEvents form1 As Global.System.Web.UI.HtmlControls.HtmlForm
    Protected WithEvents ASPxGridViewExporter1 As Global.DevExpress.Web.ASPxGridView.Export.ASPxGridViewExporter
    Protected WithEvents rndExport As Global.DevExpress.Web.ASPxRoundPanel.ASPxRoundPanel
    Protected WithEvents PanelContent1 As Global.DevExpress.Web.ASPxRoundPanel.PanelContent
    Protected WithEvents ddlExportFormat As Global.DevExpress.Web.ASPxEditors.ASPxComboBox
    Protected WithEvents btnSave As Global.DevExpress.Web.ASPxEditors.ASPxButton
    Protected WithEvents btnOpen As Global.DevExpress.Web.ASPxEditors.ASPxButton
    Protected WithEvents ASPxGridView1 As Global.System.Web.UI.WebControls.GridView
    Protected WithEvents lblName As Global.System.Web.UI.WebControls.Label
    Protected WithEvents txtName As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents lblCompany As Global.System.Web.UI.WebControls.Label
    Protected WithEvents txtCompany As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents lblDivision As Global.System.Web.UI.WebControls.Label
    Protected WithEvents txtDivision As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents lblDesignation As Global.System.Web.UI.WebControls.Label
    Protected WithEvents txtDesignation As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents lblUserID As Global.System.Web.UI.WebControls.Label
    Protected WithEvents lblWDivision As Global.System.Web.UI.WebControls.Label
    Protected WithEvents ASBDivision As Global.ASB.AutoSuggestBox
    Protected WithEvents btnAdd As Global.System.Web.UI.WebControls.Button
    Protected WithEvents btnUpdate As Global.System.Web.UI.WebControls.Button
    Protected WithEvents btnDelete As Global.System.Web.UI.WebControls.Button
    Protected WithEvents divMsg As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents grvDivisionName As Global.DevExpress.Web.ASPxGridView.ASPxGridView
    Protected WithEvents hdnDivisionCode As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hdnIsOldCustomer As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hdnMessage As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hdnSupplierCode As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents txtEID As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    Dim ED As ExecutiveDistributorLink
    Dim Con As System.Data.Common.DbConnection
    ''' <summary>
    ''' WCode is refilled from Session("UniversalCustomerCode") on every request; the other strings
    ''' are filled only by btnAdd_Click.
    ''' </summary>
    Dim WCode, ExId, Name, Company, Division, Designation, UserId As String
    Dim EDA As ExecutiveDistributorLinkApproved
    Dim Adp As System.Data.Common.DataAdapter
    Dim Ds As DataSet
    Dim Cmd As System.Data.Common.DbCommand
    Dim i As Integer
    Dim DivisionTable As DataSet
    Dim Dv As DataView
    Dim ShowDivisionName As String
    Dim WCon As System.Data.Common.DbConnection
    ''' <summary>
    ''' Read on every load from the "isOldCustomer" option. When it is 0, Update and Delete loop
    ''' over every row of the session division table; any other value makes them use the single
    ''' division from ASBDivision and hdnDivisionCode.
    ''' </summary>
    Dim isOldcustomer As Integer = 0
    ''' <summary>
    ''' Shared by the Update and Delete handlers, which open it on Con and roll it back in their own
    ''' catch blocks.
    ''' </summary>
    Dim Trans As System.Data.Common.DbTransaction


    ''' <summary>
    ''' Runs before every button and grid event handler, so the session check, WCon, isOldcustomer,
    ''' WCode and Dsgrid are all ready before those handlers run.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If Session("UniversalCustomerCode") = Nothing Then
            Session.Clear()
            Session.Abandon()
            Response.Redirect("../aspxpages/SessionExpire.aspx")
        End If

        Try
            ' WCon stays open for the whole request because Bind and GetApprovedExecutives read
            ' option values over it later; Page_Unload closes it.
            WCon = Helper.GetWSalConnection(Session("ConnectionKey"))

            WCon.Open()


            ' CInt throws on a non-numeric option value, and the catch block below turns that into
            ' the hdnMessage text.
            isOldcustomer = CInt(Helper.GetOptionParamValue("isOldCustomer", WCon, Nothing))


            ' The login checks run only on the first request and only when the "Website" option
            ' equals "Pharmanet": the session must have a user name and a customer code starting
            ' with "W".
            If Not Page.IsPostBack Then
                Dim SiteId As String
                SiteId = Helper.GetOptionParamValue("Website", WCon, Nothing)
                hdnIsOldCustomer.Value = isOldcustomer
                If SiteId = "Pharmanet" Then
                    If Session("UserName") = "" Then
                        Response.Redirect("../htmlpages/LoginRequest.htm")
                    End If
                    If Left(Session("UniversalCustomerCode"), 1) <> "W" Then
                        Response.Redirect("../htmlpages/LoginRequest.htm?t1=R")
                    End If
                End If
            End If

            ' Also copied into a hidden field so the code is posted back with the form.
            If Session("UniversalCustomerCode") <> "" Then
                WCode = Session("UniversalCustomerCode")
                hdnSupplierCode.Value = WCode
            End If


            ' ASP.NET session keys ignore case, so "Divisiontable" is the same entry that the
            ' other handlers write as "DivisionTable". Rebinding it here on every postback gives
            ' grvDivisionName its rows before its callback and row-deleting events run.
            If Session("Divisiontable") IsNot Nothing Then
                DivisionTable = DirectCast(Session("Divisiontable"), DataSet)
                DivisionTable.Tables(0).AcceptChanges()
                DivisionTable.AcceptChanges()
                Dv = DivisionTable.Tables(0).DefaultView
                Dv.Table.AcceptChanges()
                ' Newest first, the same order GetGridViewValues uses in its query.
                Dv.Sort = "ModifiedOn DESC"
                grvDivisionName.DataSource = Dv
                grvDivisionName.DataBind()
            End If

            ' Runs on postbacks too, so ASPxGridView1 and Dsgrid are reloaded from the database on
            ' every request.
            Bind()

        Catch ex As Exception
            hdnMessage.Value = Helper.FormatErrorMessage(ex, ErrorMsgFormat.JavaScript)
        Finally
            ' Con here is the connection that Bind opened. WCon is left open for the event
            ' handlers and closed in Page_Unload.
            If Not Con Is Nothing Then
                Con.Close()
            End If

        End Try
    End Sub
    ''' <summary>
    ''' Closing an already closed DbConnection is allowed, so a connection closed earlier in the
    ''' request does no harm here.
    ''' </summary>
    Private Sub Page_Unload(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Unload
        If Not WCon Is Nothing Then WCon.Close()
        If Not Con Is Nothing Then Con.Close()
    End Sub
    ''' <summary>
    ''' Opens a new connection from the ConnectionString4SS setting, stores it in the Con field and
    ''' binds the approved-executive list. Errors go up to the caller. Page_Load catches them, but
    ''' btnUpdate_Click and btnDelete_Click call Bind outside their own Try blocks.
    ''' </summary>
    Private Sub Bind()
        Try
            Con = Helper.GetConnection
            Con.ConnectionString = ConfigurationManager.AppSettings.Item("ConnectionString4SS")
            Con.Open()

            ASPxGridView1.DataSource = GetApprovedExecutives(Con, WCode, WCon)
            Me.ASPxGridView1.DataBind()

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Holds the set from the last GetApprovedExecutives call. ASPxGridView1_DataBound and
    ''' PageIndexChanging reuse it, which works because Page_Load calls Bind before those events
    ''' run.
    ''' </summary>
    Dim Dsgrid As DataSet
    ''' <summary>
    ''' Picks the stored procedure from the "PDivisionName" option, read over WCon. "0" selects
    ''' PnSp_DivNoList4ApprovedExecutives; any other value selects
    ''' PnSp_AList4ApprovedExecutivesNew1. Both get one parameter, "WCode", holding the distributor
    ''' code.
    ''' </summary>
    Public Function GetApprovedExecutives(ByVal Con As System.Data.Common.DbConnection, ByVal WCode As String, ByVal WCon As System.Data.Common.DbConnection) As System.Data.DataSet
        Dim Adp4GetApp As System.Data.Common.DbDataAdapter
        Dim Cmd4GetApp As System.Data.Common.DbCommand

        Try
            Cmd4GetApp = DAAB.Factory.CreateCommand(Con)
            Cmd4GetApp.Connection = Con
            Cmd4GetApp.CommandType = CommandType.StoredProcedure
            Dim distributornameIndiv = Helper.GetOptionParamValue("PDivisionName", WCon, Nothing)
            If distributornameIndiv = "0" Then
                Cmd4GetApp.CommandText = "PnSp_DivNoList4ApprovedExecutives"
            Else
                Cmd4GetApp.CommandText = "PnSp_AList4ApprovedExecutivesNew1"
            End If
            Dim WCodePar As System.Data.Common.DbParameter
            WCodePar = DAAB.Factory.CreateParameter(Con, "WCode", WCode)
            Cmd4GetApp.Parameters.Add(WCodePar)

            Adp4GetApp = DAAB.Factory.CreateAdapter(Cmd4GetApp)

            ' Assigned to the field as well as returned, so the paging handlers can rebind without
            ' another query.
            Dsgrid = New DataSet()
            Adp4GetApp.Fill(Dsgrid)
            Return Dsgrid

        Catch ex As Exception
            Throw ex
        Finally
            Cmd4GetApp.Dispose()
            Adp4GetApp.Dispose()
            Dsgrid.Dispose()
        End Try
    End Function
    ''' <summary>
    ''' Shared helper that reads every division code and name from the Divisions table over the
    ''' connection the caller passes in.
    ''' </summary>
    Public Shared Function GetDivision(ByVal Con As Common.DbConnection) As DataSet
        Dim Adp4 As System.Data.Common.DbDataAdapter
        Dim Cmd4 As System.Data.Common.DbCommand
        Dim Ds As DataSet
        Try
            Cmd4 = DAAB.Factory.CreateCommand(Con)
            Cmd4.Connection = Con
            Ds = New DataSet
            Cmd4.CommandText = "select Divisioncode,DivisionName from Divisions"
            Adp4 = DAAB.Factory.CreateAdapter(Cmd4)
            Adp4.Fill(Ds)
            Return Ds
        Catch ex As Exception
            Throw ex
        Finally
            Cmd4.Dispose()
            Adp4.Dispose()
            Ds.Dispose()
        End Try
    End Function

    Dim chkflag As Boolean
    Dim int As Integer
    ''' <summary>
    ''' Saves the session division list of the executive in txtEID as approval records inside one
    ''' transaction. Bind and Clear run whether or not the save succeeds.
    ''' </summary>
    Protected Sub btnUpdate_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnUpdate.Click

        DivisionTable = Session("DivisionTable")
        Dim EDL As ExecutiveDistributorLink

        Try

            Con = Helper.GetConnection
            Con.ConnectionString = ConfigurationManager.AppSettings.Item("ConnectionString4SS")
            Con.Open()


            Dim PID As String = txtEID.Value
            ' txtEID holds the executive id before the first "|", so "42|x" gives 42. A value that
            ' is not numeric throws before the transaction starts and ends in the catch block.
            Dim exid As Integer = PID.Split("|")(0)
            Trans = Con.BeginTransaction

            If isOldcustomer = 0 Then

                Dim divcode1 As String


                ' Column 1 is DivisionCode, from the column order set by GetGridViewValues and
                ' btnAdd_Click (ModifiedOn, DivisionCode, DivisionName).
                For i = 0 To DivisionTable.Tables(0).Rows.Count - 1
                    ' The code goes through CInt before being stored as a string, so "07" becomes
                    ' "7" in the filter and in the saved record.
                    divcode1 = CInt(DivisionTable.Tables(0).Rows(i).Item(1))
                    Try
                        EDA = New ExecutiveDistributorLinkApproved(Con, Trans)

                        ' When a matching approval already exists, nothing is changed for that
                        ' division. Only the not-found exception leads to creating a record.
                        EDA = New ExecutiveDistributorLinkApproved("DistributorCode='" & WCode & "' And ExecutiveID=" & exid & " AND DivisionCode='" & divcode1 & "'", Con, Trans)
                    Catch ex As PNet.ExecutiveDistributorLinkApprovedNotFoundException
                        EDA = New ExecutiveDistributorLinkApproved(Con, Trans)
                        ' The new record copies its requested and approved dates from the
                        ' executive's ExecutiveDistributorLink row, found by ExecutiveID alone.
                        EDL = New ExecutiveDistributorLink("ExecutiveID=" & exid, Con, Trans)
                        EDA.RequestedOn = EDL.RequestedOn
                        EDA.ApprovedOn = EDL.ApprovedOn
                        EDA.IsApproved = True
                        EDA.ModifiedOn = Date.Now
                        EDA.ExecutiveID = exid
                        EDA.DistributorCode = WCode
                        EDA.DivisionCode = divcode1
                        EDA.DivisionName = DivisionTable.Tables(0).Rows(i).Item(2).ToString
                        EDA.Update()
                    End Try
                Next


            Else
                ' Loads the record for the division in hdnDivisionCode and then overwrites its
                ' division with the ASBDivision selection. If no record is found, the exception
                ' reaches the outer catch and the transaction is rolled back.
                EDA = New ExecutiveDistributorLinkApproved(Con, Trans)
                ' Single quotes in the hidden value are doubled, so A'B becomes A''B inside the
                ' filter.
                EDA = New ExecutiveDistributorLinkApproved("DistributorCode='" & WCode & "' And ExecutiveID=" & exid & " AND DivisionCode='" & Replace(hdnDivisionCode.Value, "'", "''") & "'", Con, Trans)
                EDL = New ExecutiveDistributorLink("ExecutiveID=" & exid, Con, Trans)
                EDA.RequestedOn = EDL.RequestedOn
                EDA.ApprovedOn = EDL.ApprovedOn
                EDA.IsApproved = True
                EDA.ModifiedOn = Date.Now
                EDA.ExecutiveID = exid
                EDA.DistributorCode = WCode
                EDA.DivisionCode = ASBDivision.SelectedValue
                EDA.DivisionName = ASBDivision.Text
                EDA.Update()
            End If

            Trans.Commit()
            hdnMessage.Value = "Successfully Updated.."

            ' An empty id clears grvDivisionName after a successful save; see GetGridViewValues.
            GetGridViewValues("")

        Catch ex As Exception
            If Not Trans Is Nothing Then Trans.Rollback()
            hdnMessage.Value = Helper.FormatErrorMessage(ex, ErrorMsgFormat.JavaScript)

        Finally
            If Not Con Is Nothing Then
                Con.Close()
            End If
        End Try

        Bind()

        Clear()
    End Sub

    ''' <summary>
    ''' Deletes the executive's ExecutiveDistributorLink row for this distributor and then its
    ''' approval rows, in one transaction. If that link row is not found, the whole delete is rolled
    ''' back.
    ''' </summary>
    Protected Sub btnDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        Dim divcode1 As Integer
        Try

            Con = Helper.GetConnection
            Con.ConnectionString = ConfigurationManager.AppSettings.Item("ConnectionString4SS")
            Con.Open()

            DivisionTable = Session("DivisionTable")

            Dim PID As String = txtEID.Value
            Dim exid As Integer = PID.Split("|")(0)
            Trans = Con.BeginTransaction()
            If isOldcustomer = 0 Then
                ED = New ExecutiveDistributorLink("DistributorCode='" & WCode & "' And ExecutiveID=" & exid, Con, Trans)
                ED.Delete()

                ' Divisions in the session list that have no approval record are skipped without
                ' error.
                For i = 0 To DivisionTable.Tables(0).Rows.Count - 1
                    divcode1 = DivisionTable.Tables(0).Rows(i).Item(1)
                    Try
                        EDA = New ExecutiveDistributorLinkApproved("DistributorCode='" & WCode & "' And ExecutiveID=" & exid & " AND DivisionCode='" & divcode1 & "'", Con, Trans)
                        EDA.Delete()
                    Catch ex As PNet.ExecutiveDistributorLinkApprovedNotFoundException
                    End Try
                Next
            Else
                ED = New ExecutiveDistributorLink("DistributorCode='" & WCode & "' And ExecutiveID=" & exid, Con, Trans)
                ED.Delete()
                divcode1 = ASBDivision.SelectedValue
                ' The filter takes the division from hdnDivisionCode, with quotes doubled.
                EDA = New ExecutiveDistributorLinkApproved("DistributorCode='" & WCode & "' And ExecutiveID=" & exid & " AND DivisionCode='" & Replace(hdnDivisionCode.Value, "'", "''") & "'", Con, Trans)
                EDA.Delete()
            End If
            Trans.Commit()
            ' Unlike Update, the form is cleared only when the delete commits.
            Clear()
            hdnMessage.Value = "Successfully Deleted.."

        Catch ex As Exception
            If Not Trans Is Nothing Then Trans.Rollback()
            hdnMessage.Value = Helper.FormatErrorMessage(ex, ErrorMsgFormat.JavaScript)
        Finally
            If Not Con Is Nothing Then
                Con.Close()
            End If
        End Try

        Bind()

    End Sub

    ''' <summary>
    ''' Loads one executive's division rows into Session("DivisionTable") and grvDivisionName.
    ''' Nothing, "" or the text "null" count as no executive and just empty the grid. The query
    ''' filters on ExecutiveID only, so rows from every distributor are included.
    ''' </summary>
    Private Sub GetGridViewValues(ByVal ExId As String)
        Dim flag As Integer
        Try
            If ExId Is Nothing OrElse ExId = "" OrElse ExId = "null" Then
                flag = 0
            Else
                flag = 1
            End If
            ' flag is an Integer, so the test passes for any non-zero value, which here means 1.
            If flag Then
                Con = Helper.GetConnection
                Con.ConnectionString = ConfigurationManager.AppSettings.Item("ConnectionString4SS")
                Con.Open()

                Cmd = DAAB.Factory.CreateCommand(Con)
                Cmd.Connection = Con
                Cmd.CommandText = "select ModifiedOn,DivisionCode,DivisionName from ExecutivedistributorLinkApproved " _
                    + "where ExecutiveID=@ExecutiveID Order BY ModifiedOn Desc"
                Dim ExIdPar As System.Data.Common.DbParameter = Cmd.CreateParameter()
                ExIdPar.ParameterName = "@ExecutiveID"
                ExIdPar.Value = ExId
                Cmd.Parameters.Add(ExIdPar)
                Adp = DAAB.Factory.CreateAdapter(Cmd)
                Ds = New DataSet
                Adp.Fill(Ds)
                ' Replaces the session copy, so divisions added with btnAdd but not yet saved are
                ' lost.
                Session("DivisionTable") = Ds
                grvDivisionName.DataSource = Session("DivisionTable")
                grvDivisionName.DataBind()

                ASBDivision.Text = ""
            Else
                grvDivisionName.DataSource = Nothing
                grvDivisionName.DataBind()
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Sub


    ''' <summary>
    ''' Emptying txtEID means later Update, Delete or grid actions have no executive until one is
    ''' picked again. Session("DivisionTable") is left in place.
    ''' </summary>
    Private Sub Clear()
        Try
            txtName.Text = ""
            txtCompany.Text = ""
            txtDesignation.Text = ""
            txtDivision.Text = ""
            lblUserID.Text = ""
            ASBDivision.Text = ""
            txtEID.Value = ""
            Session("DivisionName") = Nothing
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Raised by a client-side callback on grvDivisionName. It reloads the selected executive's
    ''' divisions from the database.
    ''' </summary>
    Private Sub grvDivisionName_CustomCallback(ByVal sender As Object, ByVal e As DevExpress.Web.ASPxGridView.ASPxGridViewCustomCallbackEventArgs) Handles grvDivisionName.CustomCallback
        Dim PID As String
        Try
            PID = txtEID.Value
            ExId = PID.Split("|")(0)
            GetGridViewValues(ExId)

        Catch ex As Exception
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' Removes a division straight away, outside any transaction: first from the session list, then
    ''' from the database.
    ''' </summary>
    Protected Sub grvDivisionName_RowDeleting(ByVal sender As Object, ByVal e As DevExpress.Web.Data.ASPxDataDeletingEventArgs) Handles grvDivisionName.RowDeleting
        Dim PID As String
        Dim ExId As String
        Dim DvCode As Integer
        Dim drd As DataRow
        Try
            Con = Helper.GetConnection()
            Con.ConnectionString = ConfigurationManager.AppSettings.Item("ConnectionString4SS")
            Con.Open()

            PID = txtEID.Value
            ExId = PID.Split("|")(0)
            If e.Keys.Count > 0 Then
                ' Cancelling stops the grid's own delete because the grid is bound to a session
                ' DataView. This handler does the removal itself.
                e.Cancel = True
                DvCode = e.Keys(grvDivisionName.KeyFieldName)
                DivisionTable = Session("DivisionTable")
                ' Only the first row with the matching code is removed, and Exit For stops the
                ' loop before the collection change can disturb the enumeration.
                For Each drd In DivisionTable.Tables(0).Rows
                    If drd.Item("DivisionCode") = DvCode Then
                        DivisionTable.Tables(0).Rows.Remove(drd)
                        Exit For
                    End If
                Next
                DivisionTable.Tables(0).AcceptChanges()
                DivisionTable.AcceptChanges()
                Dv = DivisionTable.Tables(0).DefaultView
                Dv.Sort = "ModifiedOn DESC"
                Dv.Table.AcceptChanges()
                grvDivisionName.DataSource = Dv
                grvDivisionName.DataBind()
                Session("DivisionTable") = DivisionTable
                Try
                    ' Val turns the id text into a number ("42" gives 42). A missing approval
                    ' record is ignored; the session row has already been removed either way.
                    EDA = New ExecutiveDistributorLinkApproved("DistributorCode='" & WCode & "' And ExecutiveID=" & Val(ExId) & " AND DivisionCode='" & DvCode & "'", Con)
                    EDA.Delete()
                    ' Bind opens its own new Con, so this one is closed first.
                    Con.Close()
                    Bind()

                Catch ex As PNet.ExecutiveDistributorLinkApprovedNotFoundException

                End Try
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Adds the chosen ASBDivision entry to the session list only. Nothing is written to the
    ''' database until Update. If no executive's list has been loaded, Ds is Nothing and the error
    ''' text goes to hdnMessage.
    ''' </summary>
    Protected Sub btnAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAdd.Click

        Dim DivName As String
        Dim DivCode As String
        Dim RowDate As DateTime
        Dim Ds As DataSet

        Try

            Name = txtName.Text
            Company = txtCompany.Text
            Designation = txtDesignation.Text
            Division = txtDivision.Text
            UserId = lblUserID.Text
            DivName = ASBDivision.Text
            DivCode = ASBDivision.SelectedValue
            RowDate = System.DateTime.Now
            Ds = New DataSet
            Ds = Session("DivisionTable")
            ' The lookup matches on DivisionCode with quotes doubled, so code A'B is searched as
            ' 'A''B'.
            Dim r As DataRow() = Ds.Tables(0).Select("DivisionCode='" & Replace(DivCode, "'", "''") & "'")

            If r.Count > 0 Then
                hdnMessage.Value = "Division name already selected"
            Else
                ' The values follow the column order of the session table: ModifiedOn,
                ' DivisionCode, DivisionName.
                Ds.Tables(0).Rows.Add(New Object() {RowDate, DivCode, DivName})
                Ds.Tables(0).AcceptChanges()
                Ds.AcceptChanges()
                Dv = Ds.Tables(0).DefaultView
                Dv.Sort = "ModifiedOn DESC"
                Dv.Table.AcceptChanges()

                grvDivisionName.DataSource = Dv
                grvDivisionName.DataBind()
                btnAdd.Enabled = True
                btnUpdate.Enabled = True
                btnDelete.Enabled = True

                ASBDivision.Text = "" ' to clear the autosuggestbox values
                txtName.Text = Name
                txtCompany.Text = Company
                txtDesignation.Text = Designation
                txtDivision.Text = Division
                lblUserID.Text = UserId
            End If

        Catch ex As Exception
            hdnMessage.Value = Helper.FormatErrorMessage(ex, ErrorMsgFormat.JavaScript)
        End Try
    End Sub

    ''' <summary>
    ''' Builds numbered page links plus a summary label in the "ph" placeholder of ASPxGridView1's
    ''' bottom pager row. Each link sends the GridView "Page" command with a 1-based page number,
    ''' which raises PageIndexChanging.
    ''' </summary>
    Public Sub Pagesettings(ByVal Ds As DataSet, ByVal Cpage As Integer)
        Dim lnktn As LinkButton
        Dim lblMsg As Label
        Dim ph As PlaceHolder
        Dim row As GridViewRow = ASPxGridView1.BottomPagerRow
        lblMsg = New Label()

        Dim p As Integer
        p = Cpage

        Dim n As Integer
        n = Ds.Tables(0).Rows.Count()
        Dim totalPages As Integer
        ' Counts pages at 8 rows each: 17 rows give Ceiling(2.125) = 3.
        totalPages = CInt(Math.Ceiling(n / 8))


        ' With many pages, shows links 1 to 7, then "...", then the last three pages. For 12 pages
        ' that is 1 to 7, ..., 10, 11, 12.
        If ASPxGridView1.PageCount > 7 Then

            For i = 1 To 7
                'create dynamic link
                lnktn = New LinkButton()
                lnktn.Text = i

                lnktn.CommandName = "Page"
                lnktn.CommandArgument = i.ToString()
                ph = row.FindControl("ph")
                ph.Controls.Add(lnktn)
            Next
            lnktn = New LinkButton()
            lnktn.Text = "..."
            ph = row.FindControl("ph")
            ph.Controls.Add(lnktn)
            For i = ASPxGridView1.PageCount - 2 To ASPxGridView1.PageCount
                'create dynamic link
                lnktn = New LinkButton()
                lnktn.Text = i

                lnktn.CommandName = "Page"
                lnktn.CommandArgument = i.ToString()
                ph = row.FindControl("ph")
                ph.Controls.Add(lnktn)
            Next
        Else
            For i = 1 To ASPxGridView1.PageCount
                'create dynamic link
                lnktn = New LinkButton()
                lnktn.Text = i

                lnktn.CommandName = "Page"
                lnktn.CommandArgument = i.ToString()
                ph = row.FindControl("ph")
                ph.Controls.Add(lnktn)
            Next
        End If


        ' For example, "Page 2 of 3(17 items)".
        lblMsg.Text = "Page " + Cpage.ToString + " of " + totalPages.ToString + "(" + n.ToString + " items)"

        ph = row.FindControl("ph")
        ph.Controls.Add(lblMsg)
    End Sub

    ''' <summary>
    ''' For each data row, makes its chkMember checkbox call Selectchildcheckboxes with the client
    ''' id of the header checkbox chkAll.
    ''' </summary>
    Protected Sub GridViewShowRecords_RowDataBound(ByVal sender As Object, ByVal e As GridViewRowEventArgs)
        If e.Row.RowType = DataControlRowType.DataRow Then
            Dim chkAll As CheckBox = CType(Me.ASPxGridView1.HeaderRow.FindControl("chkAll"), CheckBox)
            Dim chk As CheckBox = CType(e.Row.FindControl("chkMember"), CheckBox)
            chk.Attributes.Add("onclick", "javascript:Selectchildcheckboxes('" & chkAll.ClientID & "')")

        End If
    End Sub


    Private Sub ASPxGridView1_DataBound(ByVal sender As Object, ByVal e As System.EventArgs) Handles ASPxGridView1.DataBound

        ' PageIndex is 0-based, so adding 1 gives the page number shown in the label.
        Pagesettings(Dsgrid, ASPxGridView1.PageIndex + 1)

    End Sub

    Protected Sub ASPxGridView1_PageIndexChanging(ByVal sender As Object, ByVal e As GridViewPageEventArgs) Handles ASPxGridView1.PageIndexChanging

        ' Dsgrid was already filled by Bind during Page_Load, so the new page is bound without
        ' another query.
        ASPxGridView1.PageIndex = e.NewPageIndex
        ASPxGridView1.DataSource = Dsgrid
        ASPxGridView1.DataBind()


    End Sub

End Class
