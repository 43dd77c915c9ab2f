' Builds the left navigation menu so that it fits the signed-in account's role. Page_Load opens a
' connection from the ConnectionString4SS app setting. It flags a wholesaler executive when both
' DistCode and DistAbbr are set in session, then calls LoginProcess. LoginProcess reads the first
' letter of the session's UniversalCustomerCode to pick a branch that hides, shows, relinks or
' relabels menu entries by position. Wholesaler branches call GetExecutives on the still-open
' connection to show a pending-approval count. The connection is closed only after LoginProcess
' returns, and any error goes to hdnMessage as a script-formatted message.
Imports System
Imports System.Data
Imports System.Data.Common
Imports System.Web
Imports System.Web.Security
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.WebControls.WebControl
Imports System.Web.SessionState
Imports System.Configuration

Imports Fennoren.PNet
Imports Fennoren.PNet.Data4Sql

Partial Public Class IndexLeftNewN
    Inherits System.Web.UI.Page
    Private Con As DbConnection
    Private Trans As DbTransaction
    Private TblUser As PNetRegister
    Dim Tbluser1 As ExecutiveRegister
    Private TblMember As PNetMember

    Dim opt As Integer
    Dim IsWholeSalersExecutive As Boolean
    Dim DistCode As String
    Dim DistAbbr As String

    ''' <summary>
    ''' The order of steps matters here: the connection must be open and the executive flag set
    ''' before LoginProcess runs, because LoginProcess reads both.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            Con = Helper.GetConnection
            Con.ConnectionString = ConfigurationManager.AppSettings("ConnectionString4SS")
            Con.Open()
            ' The VB And operator evaluates both comparisons, and both session values must differ
            ' from an empty string for the flag to be set.
            Dim IsLoggedInAsWholeSalersExecutive As Boolean = ((Session("DistCode") <> "") And (Session("DistAbbr") <> ""))
            If IsLoggedInAsWholeSalersExecutive Then
                IsWholeSalersExecutive = True
            End If
            LoginProcess()
        Catch ex As Exception
            ' Errors are not rethrown; the formatted script text is stored in a hidden field so
            ' the page still renders.
            hdnMessage.Value = Helper.FormatErrorMessage(ex, ErrorMsgFormat.Script)
        Finally
            ' The Finally block closes the connection on both success and failure, so it is open
            ' only while the menu is being built.
            If Not Con Is Nothing Then Con.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Groups and items are addressed by index, so every branch depends on the menu's item order;
    ''' inserting or reordering entries in the markup would hide or relink the wrong ones.
    ''' </summary>
    Private Sub LoginProcess()
        Try
            ' Mid with a start of 1 and a length of 1 takes the first character, so a code such as
            ' "R123" takes the retailer branch.
            If Mid(Session("UniversalCustomerCode"), 1, 1) = "R" Then 'Login As Retailer
                ASPxNavBar.Groups.FindByText("Services").Visible = False
                ASPxNavBar.Groups(1).Items(3).NavigateUrl = "../aspxpages/RetailerOrderCopies.aspx"
                ASPxNavBar.Groups(2).Items(2).NavigateUrl = "../aspxpages/WishListSent.aspx"
                ASPxNavBar.Groups(2).Items(5).Visible = False
                ASPxNavBar.Groups(2).Items(6).Visible = False
                ASPxNavBar.Groups(2).Items(7).Visible = False
                ASPxNavBar.Groups(2).Items(8).Visible = False
            ElseIf Mid(Session("UniversalCustomerCode"), 1, 1) = "W" Then ' Login As WholeSalerHO
                ' A "W" code is split into head office and executive views by the flag Page_Load
                ' set from the session values.
                If Not (IsWholeSalersExecutive) Then
                    ASPxNavBar.Groups(2).Items(2).NavigateUrl = "../aspxpages/WishListReceived.aspx"
                    ASPxNavBar.Groups(2).Items(2).Text = "View WishList"
                    ASPxNavBar.Groups(1).Items(3).NavigateUrl = "../aspxpages/WholesalerOrderCopies.aspx"
                    ASPxNavBar.Groups(0).Items(4).Visible = False
                    ASPxNavBar.Groups(1).Items(0).Visible = False
                    ASPxNavBar.Groups(1).Items(1).Visible = False
                    ASPxNavBar.Groups(1).Items(2).Visible = False
                    ASPxNavBar.Groups(2).Items(1).Visible = False
                    ASPxNavBar.Groups(2).Items(2).Visible = False
                    ASPxNavBar.Groups(2).Items(3).Visible = False

                    ' The caption shows the number of rows the stored procedure returns; for
                    ' example, 3 rows give "PendingApproval (3)".
                    ASPxNavBar.Groups(2).Items(6).Text = "PendingApproval (" & GetExecutives(Con, Session("UniversalCustomerCode")).Tables(0).Rows.Count & ")"

                    ASPxNavBar.Groups(2).Items(8).Visible = False
                    ASPxNavBar.Groups(2).Items(7).Visible = False
                Else 'Login As WholeSaleExecutive
                    ASPxNavBar.Groups(0).Visible = False
                    ASPxNavBar.Groups(1).Visible = False
                    ASPxNavBar.Groups(2).Items(0).Visible = False
                    ASPxNavBar.Groups(2).Items(1).Visible = False
                    ASPxNavBar.Groups(2).Items(2).Visible = False
                    ASPxNavBar.Groups(2).Items(3).Visible = False
                    ASPxNavBar.Groups(2).Items(4).Visible = False
                    ASPxNavBar.Groups(2).Items(5).Visible = True
                    ASPxNavBar.Groups(2).Items(6).Visible = True
                    ASPxNavBar.Groups(2).Items(7).Visible = False
                    ASPxNavBar.Groups(2).Items(8).Visible = False
                    ASPxNavBar.Groups(2).Items(9).Visible = True
                    ASPxNavBar.Groups(2).Items(10).Visible = True
                    ASPxNavBar.Groups(2).Items(6).Text = "PendingApproval (" & GetExecutives(Con, Session("UniversalCustomerCode")).Tables(0).Rows.Count & ")"
                End If

                ' Item 11 is shown for both the head-office and the executive view.
                ASPxNavBar.Groups(2).Items(11).Visible = True
            Else ' Login As Corporate
                ' Any other first letter, including an empty code, reaches this branch; in group
                ' 2, only item 8 stays visible.
                ASPxNavBar.Groups(0).Visible = False
                ASPxNavBar.Groups(1).Visible = False
                ASPxNavBar.Groups(2).Text = ""
                ASPxNavBar.Groups(2).Items(0).Visible = False
                ASPxNavBar.Groups(2).Items(1).Visible = False
                ASPxNavBar.Groups(2).Items(2).Visible = False
                ASPxNavBar.Groups(2).Items(3).Visible = False
                ASPxNavBar.Groups(2).Items(4).Visible = False
                ASPxNavBar.Groups(2).Items(5).Visible = False
                ASPxNavBar.Groups(2).Items(6).Visible = False
                ASPxNavBar.Groups(2).Items(7).Visible = False
                ASPxNavBar.Groups(2).Items(8).Visible = True

                ASPxNavBar.Groups(2).Items(9).Visible = False
                ASPxNavBar.Groups(2).Items(10).Visible = False
                ASPxNavBar.Groups(2).Items(11).Visible = False

            End If
        Catch ex As Exception
            hdnMessage.Value = Helper.FormatErrorMessage(ex, ErrorMsgFormat.Script)
        End Try
    End Sub
    ''' <summary>
    ''' Runs the PnSp_AList4Executives stored procedure with a WCode parameter on the caller's
    ''' connection and fills a new DataSet from the adapter. The caller must pass an open
    ''' connection, and exceptions are passed back to it.
    ''' </summary>
    Public Shared Function GetExecutives(ByVal Con As DbConnection, ByVal WCode As String) As DataSet
        Dim Adp As DbDataAdapter, Cmd As DbCommand
        Dim Ds As DataSet
        Try
            Cmd = Factory.CreateCommand(Con)
            Cmd.Connection = Con
            Cmd.CommandType = CommandType.StoredProcedure
            Cmd.CommandText = "PnSp_AList4Executives"
            Cmd.Parameters.Add(Factory.CreateParameter(Con, "WCode", WCode))
            Adp = Factory.CreateAdapter(Cmd)
            Ds = New DataSet
            Adp.Fill(Ds)
            Return Ds
        Catch ex As Exception
            Throw ex
        Finally
            ' The command and the adapter are disposed in the Finally block whether or not the
            ' fill succeeded.
            If Not Cmd Is Nothing Then Cmd.Dispose()
            If Not Adp Is Nothing Then Adp.Dispose()
            If Not Ds Is Nothing Then Ds.Dispose()
        End Try
    End Function
End Class
