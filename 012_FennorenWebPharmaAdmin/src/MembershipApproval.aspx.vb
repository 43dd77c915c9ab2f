' Lists pending membership applications in a grid and lets an administrator approve or delete each
' one. Every request rebinds the grid from PNetRegisterTemp through FillGrid. Approving a row
' copies the application into PNetRegister and PNetMember, deletes the pending row, and then
' emails the applicant using the register row just stored. The page fields hold the current
' connection, transaction and records, and each handler reassigns them, so error handling depends
' on Trans pointing at the most recent transaction. Approve must run before SendMail because the
' mail is built from the row that Approve commits.
Imports System
Imports System.Linq
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Data
Imports System.Data.Common

Imports System.Configuration
Imports MySql.Data.MySqlClient
Imports System.Data.SqlClient
Imports Fennoren
Imports System.Net.Mail
Imports Fennoren.PNet.Data4Sql
Imports Fennoren.PNet


Partial Public Class MembershipApproval
    Inherits System.Web.UI.Page
    ''' <summary>
    ''' Con and Trans are shared by all handlers and each method reassigns them, so the catch in
    ''' GrdMembers_RowCommand rolls back whichever transaction was opened last, if still open.
    ''' </summary>
    Private Con As DbConnection
    Private Trans As DbTransaction
    ''' <summary>
    ''' RegTemp, Register and PM hold whichever records the last handler loaded. Each approval or
    ''' deletion replaces them, so nothing in them carries over between rows.
    ''' </summary>
    Private RegTemp As PNetRegisterTemp
    Private Register As PNetRegister
    Private xx As String
    Private MailBody As String
    Private SmtpMail As SmtpClient
    Private Msg As MailMessage
    Private fromadd As MailAddress
    Private PM As PNetMember
    ''' <summary>
    ''' The grid is rebound on every request, postbacks included. This means the rows exist when
    ''' RowCommand and RowDeleting index into them, and PageIndexChanging can rebind the DataSource
    ''' set here.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        FillGrid()
    End Sub
    Private Sub FillGrid()
        Try
            lblResult.Text = ""
            Con = Helper.GetConnectionFromSession()
            Trans = Con.BeginTransaction()
            ' GetMembers runs twice inside the same transaction, and the first call only counts
            ' rows. An empty result binds Nothing so that stale rows vanish, and the notice is
            ' shown instead.
            If PNetRegisterTemp.GetMembers(Con, Trans).Rows.Count > 0 Then
                Me.GrdMembers.DataSource = PNetRegisterTemp.GetMembers(Con, Trans)
                Me.GrdMembers.DataBind()
            Else
                Me.GrdMembers.DataSource = Nothing
                Me.GrdMembers.DataBind()
                lblResult.Text = "NO CUSTOMERS TO APPROVE"
            End If
            ' Trans is cleared after commit so that a later catch never tries to roll back a
            ' finished transaction.
            Trans.Commit()
            Trans.Dispose()
            Trans = Nothing
        Catch ex As Exception
            If Trans IsNot Nothing Then
                Trans.Rollback()
            End If
            lblResult.Text = "EXCEPTION - " & Helper.FormatErrorMessage(ex, ErrorMsgFormat.Html)
        End Try
    End Sub

    Private Sub GrdMembers_RowCommand(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewCommandEventArgs) Handles GrdMembers.RowCommand

        Try
            If e.CommandName.Equals("Select") Then
                ' CommandArgument carries the row index within the current page. Cell 2 holds the
                ' user name, which is the key that both Approve and SendMail use to find their
                ' records.
                Dim s As String = Me.GrdMembers.Rows(CInt(e.CommandArgument)).Cells(2).Text
                ' Approve must succeed before SendMail runs. If Approve throws, control jumps to
                ' the catch, no mail is sent and no success message appears.
                Me.Approve(s)
                Me.SendMail(s)
                Dim fn As String = s & " has been Approved Successfully"
                ' JavaScriptStringEncode keeps a quote in the name from ending the string literal
                ' passed to display().
                ScriptManager.RegisterClientScriptBlock(e.CommandSource, e.GetType(), "yourkey", "display('" + HttpUtility.JavaScriptStringEncode(fn) + "');", True)
            End If
            ' Select1 only highlights the clicked row and changes no data.
            If e.CommandName.Equals("Select1") Then
                Dim index As Integer = Convert.ToInt32(e.CommandArgument)
                Me.GrdMembers.Rows(index).BackColor = Drawing.Color.BurlyWood

            End If
        Catch ex As Exception
            ' If Approve failed after opening its transaction, for example on a bad date string,
            ' Trans is still open and is rolled back here. In the duplicate case Approve already
            ' rolled back and set Trans to Nothing, so this step is skipped.
            If Trans IsNot Nothing Then
                Trans.Rollback()
            End If
            lblResult.Text = "EXCEPTION - " & Helper.FormatErrorMessage(ex, ErrorMsgFormat.Html)
        End Try
    End Sub

    ''' <summary>
    ''' Copies one pending application into PNetRegister and PNetMember and deletes it, all under
    ''' one transaction. If a member with the same UniversalCustomerCode already exists, it rolls
    ''' back, sets a notice and throws so the caller sends no mail.
    ''' </summary>
    Private Sub Approve(ByVal s As String)
        Try
            Con = Helper.GetConnectionFromSession()
            Trans = Con.BeginTransaction()
            ' Single quotes are doubled before being placed in the filter, so a name such as ab'c
            ' becomes ab''c. A missing application raises PNetRegisterTempNotFoundException, which
            ' is passed up unchanged.
            RegTemp = New PNetRegisterTemp("UserName='" & Replace(s, "'", "''") & "'", Con, Trans)
            Try
                ' This lookup works as an existence test. If the constructor returns, a member
                ' with that code already exists; the not-found exception is the normal path into
                ' the copy logic below.
                PM = New PNetMember("UserCode='" & Replace(RegTemp.UniversalCustomerCode, "'", "''") & "'", Con, Trans)
                Me.lblResult.Text = "This UniversalCustomerCode allready in PNetMember"
                If Trans IsNot Nothing Then
                    Trans.Rollback()
                    Trans = Nothing
                End If
                ' The exception is caught by the Catch ex2 below and rethrown to RowCommand, which
                ' replaces this label text with the formatted error. Trans is already Nothing, so
                ' no second rollback happens.
                Throw New InvalidOperationException(Me.lblResult.Text)
            Catch ex As PNetMemberNotFoundException
                Register = New PNetRegister(Con, Trans)
                ' Optional text fields are copied only when they are not Nothing, so Register
                ' keeps its own default for any missing value.
                If RegTemp.Address1 IsNot Nothing Then
                    Register.Address1 = RegTemp.Address1
                End If
                If RegTemp.Address2 IsNot Nothing Then
                    Register.Address2 = RegTemp.Address2
                End If

                If RegTemp.Address3 IsNot Nothing Then
                    Register.Address3 = RegTemp.Address3
                End If
                Register.Antivirus = RegTemp.Antivirus

                ' Date.Parse throws FormatException on an unparsable string. The transaction then
                ' stays open until RowCommand rolls it back.
                Register.ApplicationDate = Date.Parse(RegTemp.ApplicationDate)
                If RegTemp.ChiefExecutiveName IsNot Nothing Then
                    Register.ChiefExecutiveName = RegTemp.ChiefExecutiveName
                End If
                Register.CustomerType = RegTemp.CustomerType
                Register.Area = RegTemp.Area
                Register.City = RegTemp.City
                Register.District = RegTemp.District

                If RegTemp.EmailId IsNot Nothing Then
                    Register.EmailId = RegTemp.EmailId
                End If
                Register.InternetConnection = RegTemp.InternetConnection
                If RegTemp.ITIncharge IsNot Nothing Then
                    Register.ITIncharge = RegTemp.ITIncharge
                End If
                If RegTemp.ITMobileNo IsNot Nothing Then
                    Register.ITMobileNo = RegTemp.ITMobileNo
                End If
                If RegTemp.LicenceNo IsNot Nothing Then
                    Register.LicenceNo = RegTemp.LicenceNo
                End If
                If RegTemp.MobileNo IsNot Nothing Then
                    Register.MobileNo = RegTemp.MobileNo
                End If
                Register.NoOfSystems = RegTemp.NoOfSystems
                Register.OperatingSystem = RegTemp.OperatingSystem
                If RegTemp.OtherAntivirus IsNot Nothing Then
                    Register.OtherAntivirus = RegTemp.OtherAntivirus
                End If
                If RegTemp.OtherType IsNot Nothing Then
                    Register.OtherType = RegTemp.OtherType
                End If
                Register.Package = RegTemp.Package
                Register.Password = RegTemp.Password
                If RegTemp.PhoneNo IsNot Nothing Then
                    Register.PhoneNo = RegTemp.PhoneNo
                End If
                Register.Pincode = RegTemp.Pincode
                Register.PlanEndDate = Date.Parse(RegTemp.PlanEndDate)
                Register.PlanPeriod = RegTemp.PlanPeriod
                Register.PlanStartDate = Date.Parse(RegTemp.PlanStartDate)
                Register.PlanType = RegTemp.PlanType
                If RegTemp.Remarks IsNot Nothing Then
                    Register.Remarks = RegTemp.Remarks
                End If
                Register.Software = RegTemp.Software
                Register.SoftwareVersion = RegTemp.SoftwareVersion
                If RegTemp.State IsNot Nothing Then
                    Register.State = RegTemp.State
                End If
                If RegTemp.StdCode IsNot Nothing Then
                    Register.StdCode = RegTemp.StdCode
                End If
                If RegTemp.SubscriberName IsNot Nothing Then
                    Register.SubscriberName = RegTemp.SubscriberName
                End If
                Register.UniversalCustomerCode = RegTemp.UniversalCustomerCode
                Register.UserName = RegTemp.UserName
                If RegTemp.WebAddress IsNot Nothing Then
                    Register.WebAddress = RegTemp.WebAddress
                End If

                Register.ApprovedBy = Session("UserName")
                ' This overwrites the value set at the earlier ApplicationDate line, so the
                ' register stores the approval day. PM.CreationDate, by contrast, keeps the
                ' original application date.
                Register.ApplicationDate = Date.Parse(Helper.GetDateOnly())

                Register.IsActive = True

                'Creating new empty member

                PM = New PNetMember(Con, Trans)

                'Setting new Member values

                PM.UserCode = RegTemp.UniversalCustomerCode
                ' Member fields map under different names: LicenceNo goes to LicenseNumber,
                ' SubscriberName to UserName, ChiefExecutiveName to ContactPerson and MobileNo to
                ' Phone.
                If RegTemp.LicenceNo IsNot Nothing Then
                    PM.LicenseNumber = RegTemp.LicenceNo
                End If
                If RegTemp.SubscriberName IsNot Nothing Then
                    PM.UserName = RegTemp.SubscriberName
                End If
                PM.CreationDate = Date.Parse(RegTemp.ApplicationDate)
                If RegTemp.Address1 IsNot Nothing Then
                    PM.Address1 = RegTemp.Address1
                End If
                If RegTemp.Address2 IsNot Nothing Then
                    PM.Address2 = RegTemp.Address2
                End If

                If RegTemp.Address3 IsNot Nothing Then
                    PM.Address3 = RegTemp.Address3
                End If
                PM.AreaCode = RegTemp.Area
                PM.CityCode = RegTemp.City
                PM.DistrictCode = RegTemp.District
                If RegTemp.State IsNot Nothing Then
                    PM.StateCode = RegTemp.State
                End If

                If RegTemp.ChiefExecutiveName IsNot Nothing Then
                    PM.ContactPerson = RegTemp.ChiefExecutiveName
                End If
                If RegTemp.MobileNo IsNot Nothing Then
                    PM.Phone = RegTemp.MobileNo
                End If
                If RegTemp.EmailId IsNot Nothing Then
                    PM.Email = RegTemp.EmailId
                End If
                If RegTemp.WebAddress IsNot Nothing Then
                    PM.Web = RegTemp.WebAddress
                End If

                PM.CustomerType = RegTemp.CustomerType

                ' All three writes share Trans, so the commit makes the new register row, the new
                ' member and the removal of the pending row visible together. A failure before the
                ' commit leaves none of them in place.
                Register.Update()
                PM.Update()
                RegTemp.Delete()
                Trans.Commit()
                Trans.Dispose()
                Trans = Nothing
                ' FillGrid opens its own transaction and reassigns Con and Trans. The refreshed
                ' grid no longer lists the approved applicant.
                Me.FillGrid()
            Catch ex2 As Exception
                Throw ex2
            End Try
        Catch ex As PNetRegisterTempNotFoundException
            Throw ex
        Catch ex1 As Exception
            Throw ex1
        End Try
    End Sub

    Protected Sub GrdMembers_RowDataBound(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewRowEventArgs) Handles GrdMembers.RowDataBound
        If e.Row.RowType = DataControlRowType.DataRow Then
            ' The user name from cell 2 is encoded into a client-side Check() call that runs when
            ' the row's link is clicked.
            CType(e.Row.Cells(0).FindControl("LinkButton1"), LinkButton).Attributes.Add("OnClick", "Check('" & HttpUtility.JavaScriptStringEncode(e.Row.Cells(2).Text) & "');")

            'For display Purpose
            e.Row.Cells(1).Text = Helper.GetDate(e.Row.Cells(1).Text)
            Dim p As String = e.Row.Cells(4).Text
            ' Comparing the String to an Integer converts the cell text to a number, so "2"
            ' becomes Silver. Any other number is left as shown, and text that is not numeric
            ' throws InvalidCastException here.
            If p = 1 Then
                p = "Basic"
            ElseIf p = 2 Then
                p = "Silver"
            ElseIf p = 3 Then
                p = "Gold"
            End If
            e.Row.Cells(4).Text = p

            Dim os As String = e.Row.Cells(5).Text

            ' The operating system column follows the same numeric scheme: 1 is Windows, 2 is DOS,
            ' and other numbers stay unchanged.
            If os = 1 Then
                os = "Windows"
            ElseIf os = 2 Then
                os = "DOS"
            End If
            e.Row.Cells(5).Text = os

            Dim t As String
            t = e.Row.Cells(6).Text
            ' The customer type column follows the same scheme: 1 is Retail and 2 is Wholesale.
            If t = 1 Then
                t = "Retail"
            ElseIf t = 2 Then
                t = "Wholesale"
            End If
            e.Row.Cells(6).Text = t

        End If
    End Sub

    Protected Sub GrdMembers_PageIndexChanging(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewPageEventArgs)
        ' DataBind reuses the DataSource that FillGrid set earlier in this same request, so the
        ' new page is cut from freshly loaded data.
        Me.GrdMembers.PageIndex = e.NewPageIndex
        Me.GrdMembers.DataBind()

    End Sub

    Protected Sub GrdMembers_RowDeleting(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewDeleteEventArgs)
        Dim s As String = Me.GrdMembers.Rows(e.RowIndex).Cells(2).Text
        Try
            Con = Helper.GetConnectionFromSession()
            ' This lookup is built without a transaction, unlike the one in Approve. The grid
            ' refresh and the message happen only after Delete returns.
            RegTemp = New PNetRegisterTemp("UserName='" & Replace(s, "'", "''") & "'", Con)
            RegTemp.Delete()
            Me.FillGrid()
            Dim fn As String = s & " has been Deleted Successfully"
            ScriptManager.RegisterClientScriptBlock(Me.GrdMembers.Page, e.GetType(), "yourkey1", "display('" + HttpUtility.JavaScriptStringEncode(fn) + "');", True)
        Catch ex As PNet.PNetRegisterTempNotFoundException
            ' A missing application and any other error are both reported the same way, in
            ' lblResult.
            lblResult.Text = "EXCEPTION - " & Helper.FormatErrorMessage(ex, ErrorMsgFormat.Html)
        Catch ex As Exception
            lblResult.Text = "EXCEPTION - " & Helper.FormatErrorMessage(ex, ErrorMsgFormat.Html)
        End Try
    End Sub

    Private Sub SendMail(ByVal s As String)
        Try
            Con = Helper.GetConnectionFromSession()
            ' This reads the row Approve has just committed. If no row is found, the exception is
            ' swallowed by the empty catch below, so no mail is sent and no error is shown.
            Register = New PNetRegister("UserName='" & Replace(s, "'", "''") & "'", Con)

            ' In Visual Basic, string comparison treats Nothing as "", so a missing address also
            ' skips the mail.
            If Register.EmailId <> "" Then

                ' The body is sent as HTML, so user-supplied values are HtmlEncoded before being
                ' inserted.
                MailBody = "<html>" & "Dear Mr." & HttpUtility.HtmlEncode(Me.Register.UserName) & ",<br /><br />" &
                            "Congratulation !<br />" &
                             "Your Membership has been Approved.<br />"
                MailBody = MailBody & "We welcome you to the PharmaNetwork. Thank you for signing up as member of the Network.<br />"
                MailBody = MailBody & "Please visit the site www.memberportal.example It is constantly undergoing updates,almost on a daily basis."
                MailBody = MailBody & "<br />If you have not obtained an internet connection yet, please do so.<br /><br />"
                MailBody = MailBody & "You will start enjoying the benefits of this unique service soon.The details of you membership are given below."
                Me.MailBody = Me.MailBody & "<br /><br />Sign up date:" & CType(Me.Register.ApplicationDate, String) & "<br />Member Type:" & Me.Register.PlanType & "<br />Pharma Network "
                Me.MailBody = Me.MailBody & "Customer code:" & HttpUtility.HtmlEncode(Me.Register.UniversalCustomerCode) & "<br />License No:" & HttpUtility.HtmlEncode(Me.Register.LicenceNo) & "<br />"
                MailBody = MailBody & " Validity period:" & CType(Me.Register.PlanPeriod, String) & " months <br /><br />We would also like to confirm receipt of the payment&nbsp;<br /><br />"
                MailBody = MailBody & "For any clarification related to membership and services offered,please contact<br />Fennoren PharmaNetwork Team"
                MailBody = MailBody & "<br /><br />For any clarification related to operations please contact<br />Mr.Kumar (North Chennai) / Mr.Raman (South Chennai) / Mr.Vijay (Outside Chennai)"
                MailBody = MailBody & "at the <br />office contact numbers.<br /><br />If our executive has not contacted you yet, they will get in touch with you shortly<br />"
                MailBody = MailBody & "related to matching of your data against the universal master and installation of PharmaNetwork<br />software modules at your outlet.<br />"
                MailBody = MailBody & "<br />If you have any suggestions or issues, please feel free to write to us<br />at support@mailhost.example . We assure you best services always."
                MailBody = MailBody & "<br /><br /><strong><span style='color: #5f9710'>Fennoren PharmaNetwork Team</span></strong></html>"

                ' Mail goes through an SMTP host on the local machine, using the client's default
                ' port.
                Me.SmtpMail = New SmtpClient()
                Me.SmtpMail.Host = "127.0.0.1"
                Me.fromadd = New MailAddress("info@mailhost.example", "Fennoren-PharmaNetwork")

                Me.Msg = New MailMessage()
                Me.Msg.From = Me.fromadd
                Me.Msg.[To].Add(Me.Register.EmailId)
                Me.Msg.Subject = "Fennoren-PharmaNetwork Approval Confirmation"
                Me.Msg.IsBodyHtml = True
                Me.Msg.Body = Me.MailBody
                ' The Finally block disposes the message and client even if Send throws. Such an
                ' exception reaches RowCommand after the approval has already been committed, so
                ' the member is stored while lblResult shows an error.
                Try
                    Me.SmtpMail.Send(Me.Msg)
                Finally
                    Me.Msg.Dispose()
                    Me.SmtpMail.Dispose()
                End Try
            End If

        Catch ex As PNetRegisterNotFoundException
        Catch ex As Exception
            ' Errors other than a missing register row are passed to the caller.
            Throw ex
        End Try
    End Sub
End Class
