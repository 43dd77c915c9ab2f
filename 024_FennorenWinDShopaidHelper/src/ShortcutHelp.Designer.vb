Partial Public Class ShortcutHelp
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Public WithEvents butCancel As DevExpress.XtraEditors.SimpleButton
    Public WithEvents _lblHeader As DevExpress.XtraEditors.LabelControl
    Public WithEvents SprShortcut As FarPoint.Win.Spread.FpSpread
    Public WithEvents SprShortcut_Sheet1 As FarPoint.Win.Spread.SheetView
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.SprShortcut = New FarPoint.Win.Spread.FpSpread
        Me.SprShortcut_Sheet1 = New FarPoint.Win.Spread.SheetView
        Me.butCancel = New DevExpress.XtraEditors.SimpleButton
        Me._lblHeader = New DevExpress.XtraEditors.LabelControl
        CType(Me.SprShortcut, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SprShortcut_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'SprShortcut
        '
        Me.SprShortcut.AccessibleDescription = "SprShortcut, Sheet1, Row 0, Column 0, "
        Me.SprShortcut.BackColor = System.Drawing.SystemColors.Control
        Me.SprShortcut.HorizontalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.AsNeeded
        Me.SprShortcut.Location = New System.Drawing.Point(13, 66)
        Me.SprShortcut.Name = "SprShortcut"
        Me.SprShortcut.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.SprShortcut_Sheet1})
        Me.SprShortcut.Size = New System.Drawing.Size(643, 370)
        Me.SprShortcut.TabIndex = 9
        Me.SprShortcut.VerticalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.AsNeeded
        Me.SprShortcut.SetActiveViewport(0, -1, -1)
        '
        'SprShortcut_Sheet1
        '
        Me.SprShortcut_Sheet1.Reset()
        Me.SprShortcut_Sheet1.SheetName = "Sheet1"
        '  Formulas and custom names must be loaded with R1C1 reference style
        Me.SprShortcut_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.SprShortcut_Sheet1.ColumnCount = 0
        Me.SprShortcut_Sheet1.RowCount = 0
        Me.SprShortcut_Sheet1.ActiveColumnIndex = -1
        Me.SprShortcut_Sheet1.ActiveRowIndex = -1
        Me.SprShortcut_Sheet1.ColumnHeader.Rows.Get(0).Height = 25.0!
        Me.SprShortcut_Sheet1.OperationMode = FarPoint.Win.Spread.OperationMode.SingleSelect
        Me.SprShortcut_Sheet1.RowHeader.Columns.Default.Resizable = False
        Me.SprShortcut_Sheet1.SelectionPolicy = FarPoint.Win.Spread.Model.SelectionPolicy.Single
        Me.SprShortcut_Sheet1.SelectionUnit = FarPoint.Win.Spread.Model.SelectionUnit.Row
        Me.SprShortcut_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'butCancel
        '
        Me.butCancel.Location = New System.Drawing.Point(568, 456)
        Me.butCancel.Name = "butCancel"
        Me.butCancel.Size = New System.Drawing.Size(90, 26)
        Me.butCancel.TabIndex = 11
        Me.butCancel.Text = "&Ok"
        '
        '_lblHeader
        '
        Me._lblHeader.Appearance.BackColor = System.Drawing.Color.Black
        Me._lblHeader.Appearance.Font = New System.Drawing.Font("Tahoma", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblHeader.Appearance.ForeColor = System.Drawing.Color.Chartreuse
        Me._lblHeader.Appearance.Options.UseBackColor = True
        Me._lblHeader.Appearance.Options.UseFont = True
        Me._lblHeader.Appearance.Options.UseForeColor = True
        Me._lblHeader.Appearance.Options.UseTextOptions = True
        Me._lblHeader.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me._lblHeader.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me._lblHeader.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me._lblHeader.Location = New System.Drawing.Point(354, 0)
        Me._lblHeader.Name = "_lblHeader"
        Me._lblHeader.Size = New System.Drawing.Size(324, 33)
        Me._lblHeader.TabIndex = 222
        Me._lblHeader.Text = "ShortCut Help"
        '
        'ShortcutHelp
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.ClientSize = New System.Drawing.Size(672, 481)
        Me.Controls.Add(Me._lblHeader)
        Me.Controls.Add(Me.butCancel)
        Me.Controls.Add(Me.SprShortcut)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.Name = "ShortcutHelp"
        Me.ShowInTaskbar = False
        Me.Text = "ShortcutHelp"
        CType(Me.SprShortcut, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SprShortcut_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
