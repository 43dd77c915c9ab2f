Imports MySql.Data.MySqlClient
Imports Fennoren.PNet
Imports Fennoren.PNet.Data4Sql
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Net.Mail
Imports System.Configuration
Imports System.Data.Common


Partial Public Class Register
    Inherits System.Web.UI.Page
    ''' <summary>
    ''' Each handler opens this connection itself and closes it in its own Finally block. Page
    ''' fields are rebuilt on every request, so nothing on the page keeps a connection or a record
    ''' object between postbacks.
    ''' </summary>
    Private Con As DbConnection
    Private DbUpdateYes As Boolean
    Private fromadd As MailAddress
    Private MailBody As String
    ''' <summary>
    ''' Copied from ViewState("VMode") when the form is submitted. DBUpdate reads it to decide
    ''' whether to set the password (only for "Add") and the universal customer code (only for
    ''' "Modify").
    ''' </summary>
    Private Mode As String
    Private Msg As MailMessage
    ''' <summary>
    ''' Lookups by a filter string throw a NotFound exception when no row matches. The availability
    ''' checks and the "Add" path use that exception to mean "name is free".
    ''' </summary>
    Private RegMain As PNetRegister
    Private RegTemp As PNetRegisterTemp
    Private SmtpMail As SmtpClient
    Private Trans As DbTransaction
    Private PA As PNetArea
    Private PC As PNetCity
    Private PD As PNetDistrict
    Private PS As PNetState
    Private PM As PNetMember

    ''' <summary>
    ''' Doubles every single quote so the value can sit inside the quoted literal of the filter
    ''' strings built below, e.g. O'Neil becomes O''Neil.
    ''' </summary>
    Private Function SqlText(ByVal Value As String) As String
        Return Replace(Value, "'", "''")
    End Function

    ''' <summary>
    ''' The current session user counts as an admin when a PNetAdminUser row matches their name.
    ''' Only the NotFound exception means "not admin"; any other exception goes to the caller. Con
    ''' must already be open, which is why Page_Load calls this inside its Try after Con.Open.
    ''' </summary>
    Private Function IsAdmin() As Boolean
        Try
            Dim Admin As New PNetAdminUser("UserName='" & SqlText(Session("UserName")) & "'", Con)
            Return True
        Catch ex As PNetAdminUserNotFoundException
            Return False
        End Try
    End Function

    ''' <summary>
    ''' All setup runs only on the first request. On postbacks the bound lists, control states and
    ''' ViewState keys carry over to btnSubmit_Click and btnAvail_Click.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If IsPostBack = False Then
            Me.lblResult.Text = ""

            If Request.QueryString("Mode4Register") = "ViewProfile" Then
                ' In VB a session value of Nothing compares equal to "", so a missing session also
                ' redirects to the login request page.
                If Session("UserName") = "" Then
                    Response.Redirect("../htmlpages/LoginRequest.htm")
                End If
            End If
            Try
                Con = Helper.GetConnection()
                ' The connection returned by Helper.GetConnection has its connection string
                ' replaced from AppSettings before it is opened. The same three steps appear in
                ' each handler.
                Con.ConnectionString = System.Configuration.ConfigurationManager.AppSettings("ConnectionString4SS")
                Con.Open()

                PA = New PNetArea(Con)
                ' Each of the four lists is bound to its name/code pairs, and then a
                ' "<--Select-->" item is inserted at index 0. The item must come after DataBind,
                ' which would otherwise discard it. DBUpdate and DBUpdateMain check for this text
                ' and leave the stored value alone when it is still selected.
                ddlArea.DataSource = PNetArea.GetAreaNameAndCode(Con)
                ddlArea.DataTextField = "AreaName"
                ddlArea.DataValueField = "AreaCode"
                ddlArea.DataBind()
                Me.ddlArea.Items.Insert(0, "<--Select-->")

                PC = New PNetCity(Con)
                ddlCity.DataSource = PNetCity.GetCityNameAndCode(Con)
                ddlCity.DataTextField = "CityName"
                ddlCity.DataValueField = "CityCode"
                ddlCity.DataBind()
                Me.ddlCity.Items.Insert(0, "<--Select-->")

                PD = New PNetDistrict(Con)
                ddlDist.DataSource = PNetDistrict.GetDistrictNameAndCode(Con)
                ddlDist.DataTextField = "DistrictName"
                ddlDist.DataValueField = "DistrictCode"
                ddlDist.DataBind()
                Me.ddlDist.Items.Insert(0, "<--Select-->")

                PS = New PNetState(Con)
                ddlState.DataSource = PNetState.GetStateNameAndCode(Con)
                ddlState.DataTextField = "StateName"
                ddlState.DataValueField = "StateCode"
                ddlState.DataBind()
                Me.ddlState.Items.Insert(0, "<--Select-->")

                ' The defaults below give the "Add" layout: plan, software and licence fields are
                ' editable, the password validator is on and the customer code is locked. The
                ' branches further down override this for existing records.
                lblAvail.Text = ""
                Me.txtAppDate.Value = UtilPage.DateFormat(Helper.GetDateOnly())
                Me.txtAppDate.Disabled = True
                txtUserName.Enabled = True
                ViewState("VMode") = "Add"
                Me.ddlSoftware.Enabled = True
                ddlCusType.Enabled = True
                Me.ddlPlanType.Enabled = True
                Me.ddlSoftVer.Enabled = True
                Me.ddlPackage.Enabled = True
                Me.txtUCusCode.Enabled = False
                Me.txtPlanSDate.Enabled = True
                Me.imgPDate.Visible = True
                Me.imgToday.Visible = True
                Me.txtPlanPeriod.Enabled = True
                Me.txtLicenseNo.Enabled = True
                Me.btnAvail.Visible = True
                valPass.Enabled = True
                btnSubmit.Enabled = True
                RequiredFieldValidator2.Enabled = False

                ' Another user's registration is opened by name only for an admin (012's login)
                If IsAdmin() Then
                    ' Storing the query values in ViewState keeps them through postbacks, so
                    ' btnSubmit_Click can find the record again. For non-admins these keys stay
                    ' empty.
                    ViewState("VQryUName") = Request.QueryString("UName")
                    ViewState("AdminName") = Request.QueryString("AName")
                End If

                ' The concatenation is empty only when neither admin value is set. So any
                ' logged-in non-admin, or an admin without query values, edits their own record.
                ' An anonymous visitor matches no branch and stays in "Add". "And" evaluates both
                ' sides, which is harmless here.
                If Session("UserName") <> "" And ViewState("AdminName") & ViewState("VQryUName") = "" Then
                    ' Own-profile mode works on the main PNetRegister record. Plan, software,
                    ' licence and code fields are locked to match what DBUpdateMain writes.
                    ViewState("VMode") = "SesModify"
                    txtUserName.Text = Session("UserName")
                    txtUserName.Enabled = False

                    RegMain = New PNetRegister("UserName='" & SqlText(Session("UserName")) & "'", Con)
                    GetfromDBMain(RegMain)
                    valPass.Enabled = False
                    btnAvail.Visible = False
                    ddlSoftware.Enabled = False
                    ddlCusType.Enabled = False
                    ddlPlanType.Enabled = False
                    ddlSoftVer.Enabled = False
                    ddlPackage.Enabled = False
                    txtUCusCode.Enabled = False
                    txtPlanSDate.Enabled = False

                    imgPDate.Visible = False
                    imgToday.Visible = False

                    txtPlanPeriod.Enabled = False
                    txtLicenseNo.Enabled = False
                ElseIf ViewState("AdminName") <> "" Then
                    txtUserName.Text = ViewState("AdminName")
                    txtUserName.Enabled = False
                    RegMain = New PNetRegister("UserName='" & SqlText(Me.ViewState("AdminName")) & "'", Con)
                    GetfromDBMain(RegMain)
                    btnSubmit.Enabled = False
                    btnAvail.Visible = False
                ElseIf ViewState("VQryUName") <> "" Then
                    ViewState("VMode") = "Modify"
                    txtUserName.Text = ViewState("VQryUName")
                    txtUserName.Enabled = False
                    RegTemp = New PNetRegisterTemp("UserName='" & SqlText(Me.ViewState("VQryUName")) & "'", Con)
                    GetfromDB(RegTemp)
                    valPass.Enabled = False
                    btnAvail.Visible = False
                    ddlSoftware.Enabled = True
                    ddlCusType.Enabled = True
                    ddlPlanType.Enabled = True
                    ddlSoftVer.Enabled = True
                    ddlPackage.Enabled = True
                    txtUCusCode.Enabled = True
                    txtPlanSDate.Enabled = True
                    imgPDate.Visible = True
                    imgToday.Visible = True
                    txtPlanPeriod.Enabled = True
                    txtLicenseNo.Enabled = True
                    RequiredFieldValidator2.Enabled = True
                End If
            Catch e1 As PNetRegisterTempNotFoundException
                ' A failed lookup leaves the page partly filled, because GetfromDB may have set
                ' some controls before it failed. The error text goes to lblResult.
                Me.lblResult.Text = "EXCEPTION - " & Helper.FormatErrorMessage(e1, ErrorMsgFormat.ExceptionAndMessage)
            Catch ex As Exception
                Me.lblResult.Text = "EXCEPTION - " & Helper.FormatErrorMessage(ex, ErrorMsgFormat.ExceptionAndMessage)

            Finally
                If Con IsNot Nothing Then
                    ' Closing here is enough, because the bound lists and the loaded values live
                    ' in the controls' view state, not in the connection.
                    Con.Close()
                End If
            End Try

        End If
    End Sub


    ''' <summary>
    ''' Blanks the free-text fields after a new registration. The dropdowns, the user name and the
    ''' password are left as they are.
    ''' </summary>
    Private Sub Clear()

        Me.txtAppDate.Value = ""
        Me.txtSubName.Text = ""
        Me.txtChiefName.Text = ""
        Me.txtMobNo.Text = ""
        Me.txtAdd1.Text = ""
        Me.txtAdd2.Text = ""
        Me.txtAdd3.Text = ""
        Me.txtPincode.Text = ""
        Me.txtSTD.Text = ""
        Me.txtPhoneNo.Text = ""
        Me.txtEmail.Text = ""
        Me.txtWeb.Text = ""
        Me.txtLicenseNo.Text = ""
        Me.txtCusOther.Text = ""
        Me.txtITIncharge.Text = ""
        Me.txtITMobNo.Text = ""
        Me.txtPlanPeriod.Text = ""
        Me.txtPlanSDate.Text = ""
        Me.txtRemarks.Text = ""
        Me.txtUCusCode.Text = ""
        Me.txtNoOfSystems.Text = ""
        Me.txtAntivirusOther.Text = ""


    End Sub
    ''' <summary>
    ''' The submit path is chosen by the mode that Page_Load stored. Each path reopens the
    ''' connection and reloads the record before writing.
    ''' </summary>
    Protected Sub btnSubmit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSubmit.Click
        Try
            Con = Helper.GetConnection()
            Con.ConnectionString = System.Configuration.ConfigurationManager.AppSettings("ConnectionString4SS")
            Con.Open()

            Mode = CStr(ViewState("VMode"))
            Select Case Mode
                Case "Add"

                    ' A name is taken if it exists in either table. When a lookup succeeds, the
                    ' code sets lblAvail and leaves with Exit Sub, and the Finally block still
                    ' closes the connection.
                    Try
                        RegTemp = New PNetRegisterTemp("UserName='" & SqlText(Me.txtUserName.Text) & "'", Con, Nothing, False)
                        Me.lblAvail.Text = "User Name Already Exist"
                        Exit Sub
                    Catch e1 As PNetRegisterTempNotFoundException
                        Try
                            RegMain = New PNetRegister("UserName='" & SqlText(Me.txtUserName.Text) & "'", Con, Nothing, False)
                            Me.lblAvail.Text = "User Name Already Exist"
                            Exit Sub
                        Catch e2 As PNetRegisterNotFoundException
                        End Try
                        ' The empty temp record is filled and saved by DBUpdate. Only then is the
                        ' welcome mail sent.
                        RegTemp = New PNetRegisterTemp(Con, Nothing)
                        DBUpdate(RegTemp)
                        ' If sending fails, the exception reaches the outer Catch after the row is
                        ' already saved. The error is shown, and both the clearing and the
                        ' redirect are skipped.
                        If Me.txtEmail.Text <> "" Then
                            SendMail()
                        End If
                        Clear()
                    End Try

                Case "Modify"
                    ' The row is found by the name saved in ViewState, not by the disabled user
                    ' name box.
                    RegTemp = New PNetRegisterTemp("UserName='" & SqlText(Me.ViewState("VQryUName")) & "'", Con, Nothing, False)
                    DBUpdate(RegTemp)

                Case "SesModify"
                    RegMain = New PNetRegister("UserName='" & SqlText(Session("UserName")) & "'", Con, Nothing, False)
                    DBUpdateMain(RegMain)
            End Select
            ' Only a completed "Add" reaches this point. An "Add" that found a taken name has
            ' already left through Exit Sub.
            If Mode = "Add" Then
                Response.Redirect("../htmlpages/mailcontent.htm?nam=" & txtUserName.Text)
            Else
                Me.lblResult.Text = "Updated Successfully"
            End If

        Catch ex As Exception
            Me.lblResult.Text = "EXCEPTION - " & Helper.FormatErrorMessage(ex, ErrorMsgFormat.ExceptionAndMessage)
        Finally
            If Con IsNot Nothing Then
                Con.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Builds an HTML welcome message addressed to the entered email and sends it through a local
    ''' SMTP host. The message and the client are disposed in Finally whether or not the send
    ''' succeeds. Any failure goes up to btnSubmit_Click.
    ''' </summary>
    Private Sub SendMail()
        Try
            MailBody = "<html>Dear " & txtUserName.Text & " <br /> We Welcome you to PharmaNetwork.Thank you for signing up as a member of the network.you"
            MailBody = MailBody & "will start enjoying the benefits of this unique service on approval of your membership.Our executive will get in touch with you shortly.<br>"
            MailBody = MailBody & "<img src=""/www.portal.example/pharmanet/images/pharmasmall.gif"" style=""z-index: 100; left: 73px; width: 375px; position: absolute; top: 102px;"
            MailBody = MailBody & "height: 100px"" /></html>"

            SmtpMail = New SmtpClient
            SmtpMail.Host = "127.0.0.1"
            fromadd = New MailAddress("info@vendor.example", "Fennoren-PharmaNetwork")
            Msg = New MailMessage
            Msg.From = fromadd
            ' MailAddressCollection.Add throws FormatException for a malformed address. That
            ' surfaces as the page's exception message.
            Msg.To.Add(txtEmail.Text)
            Msg.Subject = "Fennoren-PharmaNetwork Registration"
            Msg.IsBodyHtml = True
            Msg.Body = MailBody
            SmtpMail.Send(Msg)
        Catch ex As Exception
            Throw ex
        Finally
            If Msg IsNot Nothing Then
                Msg.Dispose()
            End If
            If SmtpMail IsNot Nothing Then
                SmtpMail.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Copies every main-record field into the form; it is used for the own-profile and admin
    ''' views. The lists must already be bound, because setting SelectedValue to a code that is not
    ''' in a list throws. That stops the copy partway through and lands in Page_Load's Catch.
    ''' </summary>
    Private Sub GetfromDBMain(ByVal RegMain As PNetRegister)
        Try
            ' Dates go through UtilPage.DateFormat for display. The same helper is used again when
            ' the form is read back.
            Me.txtAppDate.Value = UtilPage.DateFormat(RegMain.ApplicationDate)
            Me.txtSubName.Text = RegMain.SubscriberName
            Me.txtChiefName.Text = RegMain.ChiefExecutiveName
            Me.txtMobNo.Text = RegMain.MobileNo
            Me.txtPassword.Text = RegMain.Password
            Me.txtAdd1.Text = RegMain.Address1
            Me.txtAdd2.Text = RegMain.Address2
            Me.txtAdd3.Text = RegMain.Address3
            Me.ddlArea.SelectedValue = RegMain.Area
            Me.ddlCity.SelectedValue = RegMain.City
            Me.ddlDist.SelectedValue = RegMain.District
            Me.txtPincode.Text = RegMain.Pincode
            Me.ddlState.SelectedValue = RegMain.State
            Me.txtSTD.Text = RegMain.StdCode
            Me.txtPhoneNo.Text = RegMain.PhoneNo
            Me.txtEmail.Text = RegMain.EmailId
            Me.txtWeb.Text = RegMain.WebAddress
            Me.ddlSoftware.SelectedValue = RegMain.Software
            Me.txtLicenseNo.Text = RegMain.LicenceNo
            Me.ddlCusType.SelectedValue = RegMain.CustomerType
            Me.txtCusOther.Text = RegMain.OtherType
            Me.txtITIncharge.Text = RegMain.ITIncharge
            Me.txtITMobNo.Text = RegMain.ITMobileNo
            Me.ddlPlanType.SelectedValue = RegMain.PlanType
            Me.txtPlanPeriod.Text = RegMain.PlanPeriod
            Me.txtPlanSDate.Text = UtilPage.DateFormat(RegMain.PlanStartDate)
            Me.txtRemarks.Text = RegMain.Remarks
            Me.ddlSoftVer.SelectedValue = RegMain.SoftwareVersion
            Me.txtUCusCode.Text = RegMain.UniversalCustomerCode
            Me.ddlPackage.SelectedValue = RegMain.Package
            Me.txtNoOfSystems.Text = RegMain.NoOfSystems
            Me.ddlInternetConxn.SelectedValue = RegMain.InternetConnection
            Me.ddlOS.SelectedValue = RegMain.OperatingSystem
            Me.ddlAntivirus.SelectedValue = RegMain.Antivirus
            Me.txtAntivirusOther.Text = RegMain.OtherAntivirus
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Same copy as GetfromDBMain, but from the pending temp record, for the UName mode.
    ''' </summary>
    Private Sub GetfromDB(ByVal RegTemp As PNetRegisterTemp)
        Try
            Me.txtAppDate.Value = UtilPage.DateFormat(RegTemp.ApplicationDate)
            Me.txtSubName.Text = RegTemp.SubscriberName
            Me.txtChiefName.Text = RegTemp.ChiefExecutiveName
            Me.txtMobNo.Text = RegTemp.MobileNo
            Me.txtPassword.Text = RegTemp.Password
            Me.txtAdd1.Text = RegTemp.Address1
            Me.txtAdd2.Text = RegTemp.Address2
            Me.txtAdd3.Text = RegTemp.Address3
            Me.ddlArea.SelectedValue = RegTemp.Area
            Me.ddlCity.SelectedValue = RegTemp.City
            Me.ddlDist.SelectedValue = RegTemp.District
            Me.txtPincode.Text = RegTemp.Pincode
            Me.ddlState.SelectedValue = RegTemp.State
            Me.txtSTD.Text = RegTemp.StdCode
            Me.txtPhoneNo.Text = RegTemp.PhoneNo
            Me.txtEmail.Text = RegTemp.EmailId
            Me.txtWeb.Text = RegTemp.WebAddress
            Me.ddlSoftware.SelectedValue = RegTemp.Software
            Me.txtLicenseNo.Text = RegTemp.LicenceNo
            Me.ddlCusType.SelectedValue = RegTemp.CustomerType
            Me.txtCusOther.Text = RegTemp.OtherType
            Me.txtITIncharge.Text = RegTemp.ITIncharge
            Me.txtITMobNo.Text = RegTemp.ITMobileNo
            Me.ddlPlanType.SelectedValue = RegTemp.PlanType
            Me.txtPlanPeriod.Text = RegTemp.PlanPeriod
            Me.txtPlanSDate.Text = UtilPage.DateFormat(RegTemp.PlanStartDate)
            Me.txtRemarks.Text = RegTemp.Remarks
            Me.ddlSoftVer.SelectedValue = RegTemp.SoftwareVersion
            Me.txtUCusCode.Text = RegTemp.UniversalCustomerCode
            Me.ddlPackage.SelectedValue = RegTemp.Package
            Me.txtNoOfSystems.Text = RegTemp.NoOfSystems
            Me.ddlInternetConxn.SelectedValue = RegTemp.InternetConnection
            Me.ddlOS.SelectedValue = RegTemp.OperatingSystem
            Me.ddlAntivirus.SelectedValue = RegTemp.Antivirus
            Me.txtAntivirusOther.Text = RegTemp.OtherAntivirus
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Writes back only the fields that the own-profile mode leaves editable. Software, licence,
    ''' plan, package, customer code and password are never changed here, and Update saves the
    ''' record.
    ''' </summary>
    Private Sub DBUpdateMain(ByVal RegMain As PNetRegister)
        Try
            RegMain.SubscriberName = txtSubName.Text
            RegMain.ChiefExecutiveName = txtChiefName.Text
            RegMain.MobileNo = txtMobNo.Text
            RegMain.Address1 = txtAdd1.Text
            RegMain.Address2 = txtAdd2.Text
            RegMain.Address3 = txtAdd3.Text
            ' Leaving the placeholder selected keeps the stored area instead of failing in CInt.
            ' The same check applies to city, district and state. State is assigned as the raw
            ' string value, without CInt.
            If Me.ddlArea.SelectedItem.Text <> "<--Select-->" Then
                RegMain.Area = CInt(Me.ddlArea.SelectedValue)
            End If
            If Me.ddlCity.SelectedItem.Text <> "<--Select-->" Then
                RegMain.City = CInt(Me.ddlCity.SelectedValue)
            End If
            If Me.ddlDist.SelectedItem.Text <> "<--Select-->" Then
                RegMain.District = CInt(Me.ddlDist.SelectedValue)
            End If
            If Me.ddlState.SelectedItem.Text <> "<--Select-->" Then
                RegMain.State = Me.ddlState.SelectedValue
            End If
            ' Val reads leading digits and skips spaces, so "560 001" gives 560001, "56a" gives 56
            ' and an empty box gives 0, with no exception.
            RegMain.Pincode = Val(txtPincode.Text)
            RegMain.StdCode = txtSTD.Text
            RegMain.PhoneNo = txtPhoneNo.Text
            RegMain.EmailId = txtEmail.Text
            RegMain.WebAddress = txtWeb.Text
            RegMain.OtherType = txtCusOther.Text
            RegMain.ITIncharge = txtITIncharge.Text
            RegMain.ITMobileNo = txtITMobNo.Text
            RegMain.Remarks = txtRemarks.Text
            ' Only the exact texts "1" and "2" are stored as typed. Anything else, including "",
            ' "0" or "10", is saved as 3.
            If txtNoOfSystems.Text = "1" Or txtNoOfSystems.Text = "2" Then
                RegMain.NoOfSystems = Val(txtNoOfSystems.Text)
            Else
                RegMain.NoOfSystems = 3
            End If
            ' These three lists get no placeholder, so their values go straight to CInt.
            RegMain.InternetConnection = CInt(ddlInternetConxn.SelectedValue)
            RegMain.OperatingSystem = CInt(ddlOS.SelectedValue)
            RegMain.Antivirus = CInt(ddlAntivirus.SelectedValue)
            RegMain.OtherAntivirus = txtAntivirusOther.Text
            RegMain.Update()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub


    ''' <summary>
    ''' Fills a temp record from the form and saves it with Update. It is used both for new
    ''' registrations and for the UName mode.
    ''' </summary>
    Private Sub DBUpdate(ByVal RegTemp As PNetRegisterTemp)
        Dim PlanEndDate As Date
        Dim Spilt() As String
        Dim SDate As Date
        Dim Months As Integer
        Try
            ' The start date is typed as day/month/year. It is split on '/' and rebuilt as
            ' month/day/year before CDate. A box with fewer than three parts throws
            ' IndexOutOfRangeException, which stops the save. DateAdd keeps the day where it can;
            ' day 31 plus one month gives the last day of the following month.
            Months = Val(txtPlanPeriod.Text)
            Spilt = txtPlanSDate.Text.Split("/"c)
            SDate = CDate(Spilt(1) & "/" & Spilt(0) & "/" & Spilt(2))
            PlanEndDate = DateAdd(DateInterval.Month, Months, SDate)
            RegTemp.ApplicationDate = CDate(UtilPage.DateFormat(txtAppDate.Value))
            RegTemp.UserName = txtUserName.Text
            ' The password is encrypted and set only for new registrations. In "Modify" the stored
            ' password is left as it was.
            If Mode = "Add" Then
                RegTemp.Password = Helper.Encrypt(txtPassword.Text)
            End If
            RegTemp.SubscriberName = txtSubName.Text
            RegTemp.ChiefExecutiveName = txtChiefName.Text
            RegTemp.MobileNo = txtMobNo.Text
            RegTemp.Address1 = txtAdd1.Text
            RegTemp.Address2 = txtAdd2.Text
            RegTemp.Address3 = txtAdd3.Text
            If Me.ddlArea.SelectedItem.Text <> "<--Select-->" Then
                RegTemp.Area = CInt(Me.ddlArea.SelectedValue)
            End If
            If Me.ddlCity.SelectedItem.Text <> "<--Select-->" Then
                RegTemp.City = CInt(Me.ddlCity.SelectedValue)
            End If
            If Me.ddlDist.SelectedItem.Text <> "<--Select-->" Then
                RegTemp.District = CInt(Me.ddlDist.SelectedValue)
            End If
            If Me.ddlState.SelectedItem.Text <> "<--Select-->" Then
                RegTemp.State = Me.ddlState.SelectedValue
            End If
            RegTemp.Pincode = Val(txtPincode.Text)
            RegTemp.StdCode = txtSTD.Text
            RegTemp.PhoneNo = txtPhoneNo.Text
            RegTemp.EmailId = txtEmail.Text
            RegTemp.WebAddress = txtWeb.Text
            RegTemp.Software = CInt(ddlSoftware.SelectedValue)
            RegTemp.LicenceNo = txtLicenseNo.Text
            RegTemp.CustomerType = CInt(ddlCusType.SelectedValue)
            RegTemp.OtherType = txtCusOther.Text
            RegTemp.ITIncharge = txtITIncharge.Text
            RegTemp.ITMobileNo = txtITMobNo.Text
            RegTemp.PlanType = CInt(ddlPlanType.SelectedValue)
            ' Val gives 0 for a blank or non-numeric period. In that case the end date equals the
            ' start date.
            RegTemp.PlanPeriod = Val(txtPlanPeriod.Text)
            ' The stored start date goes through UtilPage.DateFormat. It does not reuse the SDate
            ' parsed above, which exists only to work out the end date.
            RegTemp.PlanStartDate = CDate(UtilPage.DateFormat(txtPlanSDate.Text))
            RegTemp.PlanEndDate = PlanEndDate
            RegTemp.Remarks = txtRemarks.Text
            RegTemp.SoftwareVersion = CInt(Me.ddlSoftVer.SelectedValue)
            ' The customer code box is disabled in "Add", so the code is written only when the
            ' pending record is modified.
            If Mode = "Modify" Then
                RegTemp.UniversalCustomerCode = Me.txtUCusCode.Text
            End If
            RegTemp.Package = CInt(Me.ddlPackage.SelectedValue)
            If txtNoOfSystems.Text = "1" Or txtNoOfSystems.Text = "2" Then
                RegTemp.NoOfSystems = Val(txtNoOfSystems.Text)
            Else
                RegTemp.NoOfSystems = 3
            End If
            RegTemp.InternetConnection = CInt(ddlInternetConxn.SelectedValue)
            RegTemp.OperatingSystem = CInt(ddlOS.SelectedValue)
            RegTemp.Antivirus = CInt(ddlAntivirus.SelectedValue)
            RegTemp.OtherAntivirus = txtAntivirusOther.Text
            RegTemp.Update()
        Catch ex As Exception

            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Runs the same two-table lookup as the "Add" path, but only reports "Available" or "Not
    ''' Available" and saves nothing. The name counts as free only when both lookups throw their
    ''' NotFound exceptions.
    ''' </summary>
    Protected Sub btnAvail_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnAvail.Click
        Try
            Con = Helper.GetConnection()
            Con.ConnectionString = System.Configuration.ConfigurationManager.AppSettings("ConnectionString4SS")
            Con.Open()
            RegTemp = New PNetRegisterTemp("UserName='" & SqlText(Me.txtUserName.Text) & "'", Con, Nothing, False)
            Me.lblAvail.Text = "Not Available"
        Catch e1 As PNetRegisterTempNotFoundException
            Try
                RegMain = New PNetRegister("UserName='" & SqlText(Me.txtUserName.Text) & "'", Con, Nothing, False)
                Me.lblAvail.Text = "Not Available"
            Catch e2 As PNetRegisterNotFoundException
                Me.lblAvail.Text = "Available"
            End Try
        Catch ex As Exception
            ' Other failures, such as a failed Open, go to lblResult, and lblAvail keeps its
            ' previous text.
            Me.lblResult.Text = "EXCEPTION - " & Helper.FormatErrorMessage(ex, ErrorMsgFormat.ExceptionAndMessage)
        Finally
            If Con IsNot Nothing Then
                Con.Close()
            End If
        End Try
    End Sub

End Class
