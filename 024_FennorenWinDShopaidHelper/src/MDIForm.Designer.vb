Partial Public Class MDIForm
    Inherits DevExpress.XtraEditors.XtraForm

    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents FindtransToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FindModifedTransToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ViewDrugInfoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NewPToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NewCustomerToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents MyMenu As System.Windows.Forms.MainMenu
    Friend WithEvents ToolBar1 As System.Windows.Forms.ToolBar
    Friend WithEvents StatusBar2 As System.Windows.Forms.StatusBar

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents SysStatusBar As System.Windows.Forms.StatusBar
    Friend WithEvents StatusBarPanel1 As System.Windows.Forms.StatusBarPanel
    Friend WithEvents StatusBarPanel2 As System.Windows.Forms.StatusBarPanel
    Friend WithEvents StatusBarPanel3 As System.Windows.Forms.StatusBarPanel
    Friend WithEvents StatusBarPanel4 As System.Windows.Forms.StatusBarPanel
    Friend WithEvents StatusBarPanel5 As System.Windows.Forms.StatusBarPanel
    Friend WithEvents StatusBarPanel6 As System.Windows.Forms.StatusBarPanel
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MDIForm))
        Me.ToolBar = New System.Windows.Forms.ToolBar
        Me.tbrBill = New System.Windows.Forms.ToolBarButton
        Me.tbrPurchaseEntry = New System.Windows.Forms.ToolBarButton
        Me.tblReceipts = New System.Windows.Forms.ToolBarButton
        Me.tblPayments = New System.Windows.Forms.ToolBarButton
        Me.ImageList2 = New System.Windows.Forms.ImageList(Me.components)
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.SysStatusBar = New System.Windows.Forms.StatusBar
        Me.StatusBarPanel1 = New System.Windows.Forms.StatusBarPanel
        Me.StatusBarPanel2 = New System.Windows.Forms.StatusBarPanel
        Me.StatusBarPanel3 = New System.Windows.Forms.StatusBarPanel
        Me.StatusBarPanel4 = New System.Windows.Forms.StatusBarPanel
        Me.StatusBarPanel5 = New System.Windows.Forms.StatusBarPanel
        Me.StatusBarPanel6 = New System.Windows.Forms.StatusBarPanel
        Me.MyMenu = New System.Windows.Forms.MainMenu(Me.components)
        Me.lblMarquee = New System.Windows.Forms.Label
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.FindtransToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FindModifedTransToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ViewDrugInfoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NewPToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NewCustomerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        CType(Me.StatusBarPanel1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StatusBarPanel2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StatusBarPanel3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StatusBarPanel4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StatusBarPanel5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StatusBarPanel6, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolBar
        '
        Me.ToolBar.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.tbrBill, Me.tbrPurchaseEntry, Me.tblReceipts, Me.tblPayments})
        Me.ToolBar.ButtonSize = New System.Drawing.Size(30, 25)
        Me.ToolBar.DropDownArrows = True
        Me.ToolBar.ImageList = Me.ImageList2
        Me.ToolBar.Location = New System.Drawing.Point(0, 24)
        Me.ToolBar.Name = "ToolBar"
        Me.ToolBar.ShowToolTips = True
        Me.ToolBar.Size = New System.Drawing.Size(760, 28)
        Me.ToolBar.TabIndex = 1
        Me.ToolBar.TextAlign = System.Windows.Forms.ToolBarTextAlign.Right
        '
        'tbrBill
        '
        Me.tbrBill.ImageIndex = 3
        Me.tbrBill.Name = "tbrBill"
        Me.tbrBill.Tag = "Bill"
        '
        'tbrPurchaseEntry
        '
        Me.tbrPurchaseEntry.ImageIndex = 4
        Me.tbrPurchaseEntry.Name = "tbrPurchaseEntry"
        Me.tbrPurchaseEntry.Tag = "Purchase Entry"
        '
        'tblReceipts
        '
        Me.tblReceipts.ImageIndex = 1
        Me.tblReceipts.Name = "tblReceipts"
        Me.tblReceipts.Tag = "Receipts"
        '
        'tblPayments
        '
        Me.tblPayments.ImageIndex = 2
        Me.tblPayments.Name = "tblPayments"
        Me.tblPayments.Tag = "Payments"
        '
        'ImageList2
        '
        Me.ImageList2.ImageStream = CType(resources.GetObject("ImageList2.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList2.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList2.Images.SetKeyName(0, "")
        Me.ImageList2.Images.SetKeyName(1, "")
        Me.ImageList2.Images.SetKeyName(2, "")
        Me.ImageList2.Images.SetKeyName(3, "")
        Me.ImageList2.Images.SetKeyName(4, "")
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "")
        Me.ImageList1.Images.SetKeyName(1, "")
        Me.ImageList1.Images.SetKeyName(2, "")
        Me.ImageList1.Images.SetKeyName(3, "")
        Me.ImageList1.Images.SetKeyName(4, "")
        Me.ImageList1.Images.SetKeyName(5, "")
        '
        'SysStatusBar
        '
        Me.SysStatusBar.Location = New System.Drawing.Point(0, 251)
        Me.SysStatusBar.Name = "SysStatusBar"
        Me.SysStatusBar.Panels.AddRange(New System.Windows.Forms.StatusBarPanel() {Me.StatusBarPanel1, Me.StatusBarPanel2, Me.StatusBarPanel3, Me.StatusBarPanel4, Me.StatusBarPanel5, Me.StatusBarPanel6})
        Me.SysStatusBar.ShowPanels = True
        Me.SysStatusBar.Size = New System.Drawing.Size(760, 22)
        Me.SysStatusBar.TabIndex = 0
        '
        'StatusBarPanel1
        '
        Me.StatusBarPanel1.Name = "StatusBarPanel1"
        Me.StatusBarPanel1.Width = 550
        '
        'StatusBarPanel2
        '
        Me.StatusBarPanel2.Name = "StatusBarPanel2"
        '
        'StatusBarPanel3
        '
        Me.StatusBarPanel3.Name = "StatusBarPanel3"
        '
        'StatusBarPanel4
        '
        Me.StatusBarPanel4.Name = "StatusBarPanel4"
        '
        'StatusBarPanel5
        '
        Me.StatusBarPanel5.Name = "StatusBarPanel5"
        Me.StatusBarPanel5.Width = 80
        '
        'StatusBarPanel6
        '
        Me.StatusBarPanel6.Name = "StatusBarPanel6"
        Me.StatusBarPanel6.Width = 120
        '
        'lblMarquee
        '
        Me.lblMarquee.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMarquee.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.lblMarquee.Location = New System.Drawing.Point(240, 5)
        Me.lblMarquee.Name = "lblMarquee"
        Me.lblMarquee.Size = New System.Drawing.Size(152, 16)
        Me.lblMarquee.TabIndex = 3
        Me.lblMarquee.Text = "FennoRen Pte Ltd"
        Me.lblMarquee.Visible = False
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        Me.Timer1.Interval = 1000
        '
        'Timer2
        '
        Me.Timer2.Enabled = True
        Me.Timer2.Interval = 800
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FindtransToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(760, 24)
        Me.MenuStrip1.TabIndex = 5
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'FindtransToolStripMenuItem
        '
        Me.FindtransToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FindModifedTransToolStripMenuItem, Me.ViewDrugInfoToolStripMenuItem, Me.NewPToolStripMenuItem, Me.NewCustomerToolStripMenuItem})
        Me.FindtransToolStripMenuItem.Name = "FindtransToolStripMenuItem"
        Me.FindtransToolStripMenuItem.Size = New System.Drawing.Size(64, 20)
        Me.FindtransToolStripMenuItem.Text = "Findtrans"
        '
        'FindModifedTransToolStripMenuItem
        '
        Me.FindModifedTransToolStripMenuItem.Name = "FindModifedTransToolStripMenuItem"
        Me.FindModifedTransToolStripMenuItem.Size = New System.Drawing.Size(170, 22)
        Me.FindModifedTransToolStripMenuItem.Text = "FindModifedTrans"
        '
        'ViewDrugInfoToolStripMenuItem
        '
        Me.ViewDrugInfoToolStripMenuItem.Name = "ViewDrugInfoToolStripMenuItem"
        Me.ViewDrugInfoToolStripMenuItem.Size = New System.Drawing.Size(170, 22)
        Me.ViewDrugInfoToolStripMenuItem.Text = "ViewDrugInfo"
        '
        'NewPToolStripMenuItem
        '
        Me.NewPToolStripMenuItem.Name = "NewPToolStripMenuItem"
        Me.NewPToolStripMenuItem.Size = New System.Drawing.Size(170, 22)
        Me.NewPToolStripMenuItem.Text = "new p"
        '
        'NewCustomerToolStripMenuItem
        '
        Me.NewCustomerToolStripMenuItem.Name = "NewCustomerToolStripMenuItem"
        Me.NewCustomerToolStripMenuItem.Size = New System.Drawing.Size(170, 22)
        Me.NewCustomerToolStripMenuItem.Text = "New Customer"
        '
        'Appearance
        '
        Me.Appearance.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Appearance.Options.UseFont = True
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 13)
        Me.ClientSize = New System.Drawing.Size(760, 273)
        Me.Controls.Add(Me.lblMarquee)
        Me.Controls.Add(Me.SysStatusBar)
        Me.Controls.Add(Me.ToolBar)
        Me.Controls.Add(Me.MenuStrip1)
        Me.IsMdiContainer = True
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Menu = Me.MyMenu
        Me.Name = "MDIForm"
        Me.Text = "Fennoren Pte Ltd"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.StatusBarPanel1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StatusBarPanel2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StatusBarPanel3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StatusBarPanel4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StatusBarPanel5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StatusBarPanel6, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents tbrBill As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbrPurchaseEntry As System.Windows.Forms.ToolBarButton
    Friend WithEvents tblReceipts As System.Windows.Forms.ToolBarButton
    Friend WithEvents tblPayments As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBar As System.Windows.Forms.ToolBar
    Friend WithEvents lblMarquee As System.Windows.Forms.Label
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents ImageList2 As System.Windows.Forms.ImageList
    Friend WithEvents Timer2 As System.Windows.Forms.Timer
End Class
