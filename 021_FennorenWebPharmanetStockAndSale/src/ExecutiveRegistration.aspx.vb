' Registers a new sales executive and links that executive to a distributor for later approval.
' Page_Load reads the distributor abbreviation, then either shows a wholesaler grid to pick from
' or, when the session already holds a distributor code, hides the grid. btnSubmit_Click rejects a
' user ID that is already taken, then writes the executive row and the distributor link in one
' transaction. DistAbbr is a field filled during load and reused by submit and IsUserAvailable,
' which works because ASP.NET raises Load before postback click events.
Imports Fennoren.Web.PharmaNet
Imports Fennoren.PNet.Data4Sql

Imports Fennoren.PNet
Imports System.Data.Common
Imports System.Data.SqlClient

Partial Public Class ExecutiveRegistration
    Inherits System.Web.UI.Page


    ''' <summary>
    ''' Stock-and-sale database connection, built from the ConnectionString4SS app setting and
    ''' opened and closed within each handler.
    ''' </summary>
    Dim Con As DbConnection
    ''' <summary>
    ''' Connection chosen by the session ConnectionKey; it is used here only to read the DistAbbr
    ''' option.
    ''' </summary>
    Dim WCon As DbConnection

    Dim ER As ExecutiveRegister
    Dim ED As ExecutiveDistributorLink
    Dim Trans As DbTransaction
    ''' <summary>
    ''' Suffix appended after "@" to every user ID: typed "sam" with abbreviation "XY" is stored and
    ''' looked up as "sam@XY".
    ''' </summary>
    Dim DistAbbr As String
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        Try

            WCon = Helper.GetWSalConnection(Session("ConnectionKey"))
            WCon.Open()
            DistAbbr = Helper.GetOptionParamValue("DistAbbr", WCon, Nothing)

            Con = Helper.GetConnection
            Con.ConnectionString = System.Configuration.ConfigurationManager.AppSettings("ConnectionString4SS")
            Con.Open()


            ' A session distributor code fixes the distributor, so the grid is hidden; otherwise
            ' the user must pick one from the grid.
            If Session("DistCode") <> "" Then
                ASPxGridView1.Visible = False

                btnBackImg.Attributes("style") = "display:inline;height: 50px; width: 100px; position: relative; top: 51px; left: 500px;"
                ' Code and abbreviation are joined by a pipe, e.g. code "D01" with "XY" gives
                ' "D01|XY".
                hdnDisctCode.Value = Session("DistCode") + "|" + DistAbbr


            Else
                btnBackImg.Attributes("style") = "display:none"
                ASPxGridView1.Visible = True
                ' The grid is rebound on every load, postbacks included.
                ASPxGridView1.DataSource = GetWholeSalers(Con)
                ASPxGridView1.DataBind()
            End If

            ' Every input gets the same changeFocus key handler; the e-mail box also gets an
            ' onchange validator.
            txtName.Attributes.Add("onkeydown", "return changeFocus(event);")
            txtCName.Attributes.Add("onkeydown", "return changeFocus(event);")
            txtAddress1.Attributes.Add("onkeydown", "return changeFocus(event);")
            txtAddress2.Attributes.Add("onkeydown", "return changeFocus(event);")
            txtAddress3.Attributes.Add("onkeydown", "return changeFocus(event);")
            txtCity.Attributes.Add("onkeydown", "return changeFocus(event);")
            txtPincode.Attributes.Add("onkeydown", "return changeFocus(event);")
            txtEmail.Attributes.Add("onkeydown", "return changeFocus(event);")
            txtEmail.Attributes.Add("onchange", "validateEmail(this.value,this.id);")
            txtPNo.Attributes.Add("onkeydown", "return changeFocus(event);")
            txtDivision.Attributes.Add("onkeydown", "return changeFocus(event);")
            txtDesignation.Attributes.Add("onkeydown", "return changeFocus(event);")
            txtUserID.Attributes.Add("onkeydown", "return changeFocus(event);")
            txtPassword.Attributes.Add("onkeydown", "return changeFocus(event);")


            ' Shows the suffix that will be added to the typed user ID.
            lblUserId.Text = "@" + DistAbbr


            txtName.Focus()
        Catch ex As Exception
            ' Load errors are formatted into the hidden message field instead of stopping the
            ' page.
            hdnMessage.Value = Helper.FormatErrorMessage(ex, ErrorMsgFormat.JavaScript)
        Finally
            If WCon IsNot Nothing Then WCon.Close()
            If Con IsNot Nothing Then Con.Close()
        End Try
    End Sub

    Protected Sub btnSubmit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSubmit.Click


        Try
            Con = Helper.GetConnection
            Con.ConnectionString = System.Configuration.ConfigurationManager.AppSettings("ConnectionString4SS")
            Con.Open()
            ' Only the text before the first "@" is kept, so "sam@ZZ" becomes "sam" and later
            ' "sam@XY".
            Dim strId() As String = txtUserID.Text.Split("@"c)

            Dim CheckUserAvbl As Boolean = IsUserAvailable(Con, strId(0))

            ' A True result means a row with that ID already exists, so the registration stops
            ' before any insert.
            If CheckUserAvbl Then
                hdnMessage.Value = " The Id " & txtUserID.Text & " is not Available"


                txtUserID.Focus()

                Return
            End If

            ' Both inserts share this transaction; Commit runs only after both Update calls
            ' return.
            Trans = Con.BeginTransaction
            ER = New ExecutiveRegister(Con, Trans)
            ' The new ID is the current maximum plus one, read inside the transaction.
            ER.ExecutiveID = ExecutiveRegister.GetMaxExecID(Con, Trans) + 1
            ' Kept so the link row carries the same executive ID.
            Dim EID As Int32 = ER.ExecutiveID
            ER.Name = txtName.Text
            ER.CompanyName = txtCName.Text
            ER.Address1 = txtAddress1.Text
            ER.Address2 = txtAddress2.Text
            ER.Address3 = txtAddress3.Text
            ER.City = txtCity.Text
            ER.Pincode = txtPincode.Text
            ER.EmailID = txtEmail.Text
            ER.PhoneNumber = txtPNo.Text
            ER.Division = txtDivision.Text
            ER.Designation = txtDesignation.Text
            ER.UserID = strId(0) & "@" & DistAbbr
            ER.Password = Helper.Encrypt(txtPassword.Text)
            ER.RegisteredOn = DateTime.Now

            ' New executives start inactive, and their distributor link starts unapproved.
            ER.IsActive = 0
            ER.Update()

            ED = New ExecutiveDistributorLink(Con, Trans)

            ED.ExecutiveID = EID
            ' With no session code, the key of the first selected grid row is used; if no row is
            ' selected, DistributorCode is left unset.
            If Session("DistCode") <> "" Then
                ED.DistributorCode = Session("DistCode")
            Else
                Dim SelDist As System.Collections.Generic.List(Of Object) = ASPxGridView1.GetSelectedFieldValues(ASPxGridView1.KeyFieldName)
                If SelDist.Count > 0 Then ED.DistributorCode = SelDist(0)
            End If
            ED.RequestedOn = DateTime.Now
            ED.IsApproved = False
            ED.Update()
            Trans.Commit()

            hdnMessage.Value = "Successfully Updated"
            clear()

        Catch ex As Exception
            ' Exceptions propagate to the caller after Finally closes the connection.
            Throw ex
        Finally

            If Con IsNot Nothing Then Con.Close()
        End Try

    End Sub
    ''' <summary>
    ''' Resets every input and the grid selection after a successful save, so the form is ready for
    ''' the next entry.
    ''' </summary>
    Protected Sub clear()

        txtName.Text = ""
        txtCName.Text = ""
        txtAddress1.Text = ""
        txtAddress2.Text = ""
        txtAddress3.Text = ""
        txtCity.Text = ""
        txtPincode.Text = ""
        txtDesignation.Text = ""
        txtPNo.Text = ""
        txtEmail.Text = ""
        txtDivision.Text = ""
        txtPassword.Text = ""
        txtUserID.Text = ""
        txtName.Focus()
        ASPxGridView1.Selection.UnselectAll()

    End Sub

    ''' <summary>
    ''' Runs the PnSp_AList4WholeSalers stored procedure and returns its result sets; the caller
    ''' supplies and opens the connection.
    ''' </summary>
    Shared Function GetWholeSalers(ByVal Con As DbConnection) As System.Data.DataSet



        Dim Cmd As DbCommand
        Dim Da As DbDataAdapter
        Dim Dt As Data.DataTable
        Dt = New Data.DataTable
        Dim Ds As Data.DataSet
        Ds = New Data.DataSet

        Try
            Cmd = Factory.CreateCommand(Con)

            With Cmd
                .Connection = Con
                .CommandText = "PnSp_AList4WholeSalers"
                .CommandType = CommandType.StoredProcedure

            End With

            Da = Factory.CreateAdapter(Cmd)

            Da.Fill(Ds)

        Catch ex As Exception

            Throw ex
        Finally

            Cmd.Dispose()
        End Try

        Return Ds

    End Function

    ''' <summary>
    ''' Returns True when the ID is already taken. It counts rows whose UserID equals the given name
    ''' plus "@" plus DistAbbr, so Page_Load must have set DistAbbr first.
    ''' </summary>
    Function IsUserAvailable(ByVal Con As DbConnection, ByVal UserID As String) As Boolean
        Dim Cmd As DbCommand
        Dim Da As DbDataAdapter

        Cmd = Factory.CreateCommand(Con)
        With Cmd
            .Connection = Con
            .CommandText = "SELECT COUNT(*)[User] FROM ExecutiveRegister WHERE UserID= @UserID"
            Dim P As DbParameter = .CreateParameter()
            P.ParameterName = "@UserID"
            P.Value = UserID & "@" & DistAbbr
            .Parameters.Add(P)

        End With
        Da = Factory.CreateAdapter(Cmd)
        Dim ds As System.Data.DataSet = New Data.DataSet
        Dim c As Int32 = 0
        Try
            Da.Fill(ds)
            ' The single cell holds the COUNT(*) result; any value above zero means the ID exists.
            c = CInt(ds.Tables(0).Rows(0).Item(0))
        Catch ex As Exception
            Throw ex
        End Try
        If c > 0 Then
            Return True
        Else
            Return False
        End If
    End Function


End Class
