' Builds a left-hand navigation menu by showing or hiding table rows and setting link targets and
' captions from session values. Page_Load checks the session, opens a wholesaler connection to
' read the "Website" option, and opens a second connection from app settings. When DistCode and
' DistAbbr are both set, it hides most rows and marks the user as a wholesaler executive, then
' calls LoginProcess. LoginProcess branches on the first letter of UniversalCustomerCode, and for
' "W" codes it fills in counts from GetExecutives and GetMessages over the shared Con field.
' Errors are shown by writing formatted HTML into hdnMessage instead of being rethrown.
Option Explicit On
Imports System.Drawing.Image
Imports System.Drawing.Color
Imports System.Configuration
Imports System.Data
Imports System.Data.Common
Imports Fennoren
Imports Fennoren.PNet
Imports Fennoren.PNet.Data4Sql
Public Class IndexLeftNew
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Shared by Page_Load and LoginProcess: it is opened before LoginProcess is called and closed
    ''' in Page_Load's Finally block, so the queries in LoginProcess run while it is open.
    ''' </summary>
    Private Con As DbConnection
    Private Trans As DbTransaction
    Private TblUser As PNetRegister
    Private Tbluser1 As ExecutiveRegister
    Private TblMember As PNetMember
    Private opt As Int32
    ''' <summary>
    ''' Starts as False and is set to True only in Page_Load, when both DistCode and DistAbbr are
    ''' non-empty; LoginProcess reads it to pick between the two "W" branches.
    ''' </summary>
    Private IsWholeSalersExecutive As Boolean
    Private DistCode As String
    Private DistAbbr As String

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim PNetWhSalCon As DbConnection
        Try
            ' With no DistCode in session, the session is cleared and abandoned and the browser is
            ' redirected to the session-expiry page.
            If Session("DistCode") = Nothing Then
                Session.Clear()
                Session.Abandon()
                Response.Redirect("../aspxpages/SessionExpire.aspx")
            End If

            '---------------------------5.0 changes---------------------------------
            PNetWhSalCon = Helper.GetWSalConnection(CStr(Session("ConnectionKey")))
            ' The Finally block closes this connection; if GetWSalConnection throws, the variable
            ' is still Nothing and the check there skips it.
            PNetWhSalCon.Open()
            Dim defaultOption As String
            defaultOption = Helper.GetOptionParamValue("Website", PNetWhSalCon, Nothing)
            '-----------------------------------------------------------------------

            Con = Helper.GetConnection()
            ' The connection string from GetConnection is replaced with the ConnectionString4SS
            ' app setting before opening.
            Con.ConnectionString() = ConfigurationManager.AppSettings("ConnectionString4SS")
            Con.Open()

            ' Both values must be non-empty. The rows hidden here stay hidden unless a
            ' LoginProcess branch sets them visible again, as the executive "W" branch does for
            ' the approval, inbox, log and approved-executive rows.
            If (Session("DistCode") <> "" And Session("DistAbbr") <> "") Then
                rowPNH.Visible = False
                rowPN.Visible = False
                rowWSNH.Visible = False
                rowWSN.Visible = False
                rowPendingRequest.Visible = False
                rowProdEnqBreif.Visible = False
                rowProdEnqDetail.Visible = False
                rowProdEquivalence.Visible = False
                rowViewMembers.Visible = False
                rowSendReceive.Visible = False
                rowService.Visible = False
                rowOrder.Visible = False
                rowOrderFromNonMembers.Visible = False
                rowOrderList.Visible = False
                rowOrder4POFile.Visible = False
                rowOrderCopies.Visible = False
                rowUpdateInfo.Visible = False
                rowViewprofile.Visible = False
                rowCreateWishList.Visible = False
                rowWishList.Visible = False
                rowPreferedSuppliers.Visible = False
                rowOfferUpdate.Visible = False
                rowApprovedExecutives.Visible = False
                rowPendingApproval.Visible = False
                rowLoggedReport.Visible = False
                rowInbox.Visible = False
                rowReport.Visible = False
                IsWholeSalersExecutive = True
            End If
            ' Must run while Con is still open, because the "W" branches pass Con to GetExecutives
            ' and GetMessages.
            LoginProcess()

        Catch ex As Exception
            hdnMessage.Value = Helper.FormatErrorMessage(ex, ErrorMsgFormat.Html)
        Finally
            If Not Con Is Nothing Then
                Con.Close()
            End If
            If Not PNetWhSalCon Is Nothing Then
                PNetWhSalCon.Close()
            End If
        End Try
    End Sub
    Private Sub LoginProcess()
        Try
            ' Only the first character of the code decides the menu. For example, "R1001" gives
            ' "R" and takes this branch, which points the wish-list and order-copies links at the
            ' retailer pages. An empty or missing code gives "" and falls through to the final
            ' Else.
            If Mid(CStr(Session("UniversalCustomerCode")), 1, 1) = "R" Then
                hlinkWishList.NavigateUrl = "../aspxpages/WishListSent.aspx"
                hlinkOrderCopies.NavigateUrl = "../aspxpages/RetailerOrderCopies.aspx"
                rowPendingApproval.Visible = False
                rowLoggedReport.Visible = False
                rowInbox.Visible = False
                rowPendingRequest.Visible = False
                rowApprovedExecutives.Visible = False
                rowReport.Visible = False
            ElseIf Mid(CStr(Session("UniversalCustomerCode")), 1, 1) = "W" Then


                ' For a "W" user who is not an executive, the wish-list link is relabelled "View
                ' WishList", links go to the received and wholesaler pages, and the ordering and
                ' report rows are hidden.
                If IsWholeSalersExecutive = False Then
                    hlinkWishList.NavigateUrl = "../aspxpages/WishListReceived.aspx"
                    hlinkWishList.Text = "View WishList"
                    hlinkOrderCopies.NavigateUrl = "../aspxpages/WholesalerOrderCopies.aspx"
                    rowReport.Visible = False
                    rowPendingRequest.Visible = False
                    rowSendReceive.Visible = False
                    rowCreateWishList.Visible = False
                    rowPreferedSuppliers.Visible = False
                    rowOrderFromNonMembers.Visible = False
                    rowOrder4POFile.Visible = False
                    rowOrderList.Visible = False
                    ' The caption count is the row count of the first table the procedure returns.
                    ' For example, 3 rows gives "PendingApproval (3)". The inbox caption below is
                    ' built the same way from GetMessages.
                    hlinkPendingApproval.Text = "PendingApproval" & " " & "(" & CStr(GetExecutives(Con, CStr(Session("UniversalCustomerCode"))).Tables(0).Rows.Count) & ")"
                    hLinkInbox.Text = "Inbox" & " " & "(" & CStr(GetMessages(Con, CInt(Session("Type")), CStr(Session("UserId"))).Tables(0).Rows.Count) & ")"

                Else
                    ' Re-shows rows that Page_Load hid for executives and adds the
                    ' distributor-report and executive-log rows.
                    rowDistributorReport.Visible = True
                    rowPendingApproval.Visible = True
                    rowInbox.Visible = True
                    rowLoggedReport.Visible = True
                    rowExecutiveLog.Visible = True
                    rowApprovedExecutives.Visible = True
                    hlinkPendingApproval.Text = "PendingApproval" & " " & "(" & CStr(GetExecutives(Con, CStr(Session("UniversalCustomerCode"))).Tables(0).Rows.Count) & ")"
                    hLinkInbox.Text = "Inbox" & " " & "(" & CStr(GetMessages(Con, CInt(Session("Type")), CStr(Session("UserId"))).Tables(0).Rows.Count) & ")"
                End If

                ' Shown for every "W" user, executive or not.
                rowResetPassword.Visible = True

            Else
                ' Covers every other first letter. It hides the ordering, profile and messaging
                ' rows and shows the report and PN rows.
                rowSendReceive.Visible = False
                rowOrder.Visible = False
                rowOrder4POFile.Visible = False
                rowOrderCopies.Visible = False
                rowOrderFromNonMembers.Visible = False
                rowOrderList.Visible = False
                rowUpdateInfo.Visible = False
                rowOfferUpdate.Visible = False
                rowPendingApproval.Visible = False
                rowLoggedReport.Visible = False
                rowInbox.Visible = False
                rowApprovedExecutives.Visible = False
                rowViewprofile.Visible = False
                rowCreateWishList.Visible = False
                rowWishList.Visible = False
                rowPreferedSuppliers.Visible = False
                rowPopMessage.Visible = False
                rowPopMessageHistory.Visible = False
                rowReport.Visible = True
                rowPNH.Visible = True
                rowPN.Visible = True
            End If
        Catch ex As Exception
            hdnMessage.Value = Helper.FormatErrorMessage(ex, ErrorMsgFormat.Html)
        End Try
    End Sub

    ''' <summary>
    ''' Runs the PnSp_AList4Executives stored procedure with WCode as its only parameter and fills a
    ''' new DataSet. The caller reads Tables(0) for the count. Any exception is rethrown to the
    ''' caller, where LoginProcess catches it.
    ''' </summary>
    Public Shared Function GetExecutives(ByVal Con As DbConnection, ByVal WCode As String) As DataSet
        Dim Da As DbDataAdapter
        Dim Cmd As DbCommand
        Dim DS As DataSet
        Try

            Cmd = Factory.CreateCommand(Con)
            Cmd.Connection = Con
            Cmd.CommandType = CommandType.StoredProcedure
            Cmd.CommandText = "PnSp_AList4Executives"
            Dim param As DbParameter = Factory.CreateParameter(Con, "WCode", WCode)
            Cmd.Parameters.Add(param)
            Da = Factory.CreateAdapter(Cmd)
            DS = New DataSet
            Da.Fill(DS)
            Return DS
        Catch ex As Exception
            Throw ex
        Finally
            If Not Cmd Is Nothing Then
                Cmd.Dispose()
            End If
            If Not Da Is Nothing Then
                Da.Dispose()
            End If
            If Not DS Is Nothing Then
                DS.Dispose()
            End If
        End Try
    End Function

    Public Shared Function GetMessages(ByVal Con As DbConnection, ByVal Type As Integer, ByVal UserID As String) As DataSet
        Dim Da As DbDataAdapter
        Dim Cmd As DbCommand
        Dim DS As DataSet
        Try
            Cmd = Factory.CreateCommand(Con)
            Cmd.Connection = Con
            Cmd.CommandType = CommandType.StoredProcedure
            ' Type 0 runs the inbox procedure with no parameters. Any other value runs the
            ' executive inbox procedure filtered by UserID. LoginProcess passes Session("Type")
            ' converted with CInt.
            If Type = 0 Then
                Cmd.CommandText = "PnSp_AList4MessageDetails4Inbox"
            Else
                Cmd.CommandText = "PnSp_AList4MessageDetails4Executive4Inbox"
                Dim param As DbParameter = Factory.CreateParameter(Con, "UserID", UserID)
                Cmd.Parameters.Add(param)
            End If

            ' Apart from the optional UserID parameter and the procedure name, this follows the
            ' same fill pattern as GetExecutives, and the Finally block below disposes the
            ' command, adapter and DataSet the same way.
            Da = Factory.CreateAdapter(Cmd)
            DS = New DataSet
            Da.Fill(DS)
            Return DS
        Catch ex As Exception
            Throw ex
        Finally
            If Not Cmd Is Nothing Then
                Cmd.Dispose()
            End If
            If Not Da Is Nothing Then
                Da.Dispose()
            End If
            If Not DS Is Nothing Then
                DS.Dispose()
            End If
        End Try
    End Function
End Class
