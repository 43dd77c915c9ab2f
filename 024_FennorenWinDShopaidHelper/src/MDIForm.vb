' MDI parent window that stores connection settings in the shared Util class when it loads and
' opens child forms from menu items. Before showing a child, each handler replaces Util.UserCon
' with a newly opened connection and reads the organisation's licence state through Secure. If the
' licence is invalid or expired, it shows a message and stops. Otherwise it stores the details
' with Util.SaveOrgDetails and shows the child inside this window.
Option Strict Off
Option Explicit On
Imports DevExpress.XtraEditors
Imports Fennoren.DShopaid.Data4Sql
Imports System.Data.SqlClient
Partial Public Class MDIForm

    Dim Clientinfo As ClientInformation

    Dim Con As System.Data.IDbConnection

    Dim DS As System.Data.DataSet
    Dim DT As System.Data.DataTable
    Dim TreadMarqueeText As System.Threading.Thread
    Dim ConIssue As Boolean = False

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick

    End Sub

    Private Sub ViewDrugInfoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ViewDrugInfoToolStripMenuItem.Click

    End Sub

    Private Sub NewPToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NewPToolStripMenuItem.Click
        Util.ServerIP = "dbserver.example"
        Util.Database = "DShopaid"
        Util.UserName = "devuser"
        Util.PackageId = 2
        Util.RoleID = 1
        ' Any earlier connection is closed before the new one replaces it, so Util.UserCon holds
        ' the single connection the rest of the handler uses.
        If Util.UserCon IsNot Nothing Then Util.UserCon.Close()
        Util.UserCon = Util.GetConnection
        Util.UserCon.Open()
        Dim XX As New Secure
        Dim OrgInfo As Secure.OrgInfo
        OrgInfo = XX.GetOrgInformation(Util.UserCon)
        ' Or checks all three flags, so any one of them being true stops here, before the details
        ' are saved or the form opens; the connection just opened is left open.
        If OrgInfo.InvalidLicense Or OrgInfo.DemoExpired Or OrgInfo.DateCheckExpired Then DevExpress.XtraEditors.XtraMessageBox.Show("The licence is not valid or has expired.", "DShopaid", MessageBoxButtons.OK, MessageBoxIcon.Information) : Exit Sub
        Util.SaveOrgDetails(OrgInfo)
        ' The tax codes a batch's stock value is worked out with (Batch.UpdateStockValue).
        Fennoren.Util1.GetTaxInDataset(Util.UserCon)
        Dim frmX As New NewProduct

        ' Setting MdiParent before Show makes the product form open inside this window's client
        ' area.
        frmX.MdiParent = Me
        frmX.Show()
    End Sub

    Private Sub MDIForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try


            ' Load only assigns these settings and opens no connection; the first connection is
            ' made when a menu handler runs.
            Util.ServerIP = "dbserver.example"
            Util.Database = "DShopaid"
            Util.UserName = "shopuser"
            Util.PackageId = 2
            Util.RoleID = 1



        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show(Util.FormatErrorMessage(ex, ErrorMsgFormat.Detailed), "DShopaid", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub


    Private Sub NewCustomerToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NewCustomerToolStripMenuItem.Click
        Dim NewCustomer As CustomerNew
        Try

            ' This follows the same steps as the new-product handler, but inside Try, so a
            ' connection or licence-read failure shows a detailed message instead of leaving the
            ' handler.
            If Util.UserCon IsNot Nothing Then Util.UserCon.Close()
            Util.UserCon = Util.GetConnection
            Util.UserCon.Open()
            Dim XX As New Secure
            Dim OrgInfo As Secure.OrgInfo
            OrgInfo = XX.GetOrgInformation(Util.UserCon)
            If OrgInfo.InvalidLicense Or OrgInfo.DemoExpired Or OrgInfo.DateCheckExpired Then DevExpress.XtraEditors.XtraMessageBox.Show("The licence is not valid or has expired.", "DShopaid", MessageBoxButtons.OK, MessageBoxIcon.Information) : Exit Sub
            Util.SaveOrgDetails(OrgInfo)
            NewCustomer = New CustomerNew


            NewCustomer.MdiParent = Me
            NewCustomer.Show()
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show(Util.FormatErrorMessage(ex, ErrorMsgFormat.Detailed), "DShopaid", MessageBoxButtons.OK, MessageBoxIcon.Information)

        End Try
    End Sub
End Class
