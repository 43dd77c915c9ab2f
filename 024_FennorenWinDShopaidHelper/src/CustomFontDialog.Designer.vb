<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CustomFontDialog
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.lblPreview = New System.Windows.Forms.Label
        Me.cbofontStyle = New DevExpress.XtraEditors.ComboBoxEdit
        Me.spnFontSize = New DevExpress.XtraEditors.SpinEdit
        Me.txtPreview = New DevExpress.XtraEditors.TextEdit
        Me.cboFontName = New DevExpress.XtraEditors.ComboBoxEdit
        Me.lblFontStyle = New System.Windows.Forms.Label
        Me.lblSize = New System.Windows.Forms.Label
        Me.lblFontName = New System.Windows.Forms.Label
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.cboAppFontStyle = New DevExpress.XtraEditors.ComboBoxEdit
        Me.spnAppFSize = New DevExpress.XtraEditors.SpinEdit
        Me.txtPreview2 = New DevExpress.XtraEditors.TextEdit
        Me.cboappFont = New DevExpress.XtraEditors.ComboBoxEdit
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Btnok = New DevExpress.XtraEditors.SimpleButton
        Me.btnCancel = New DevExpress.XtraEditors.SimpleButton
        Me.GroupBox1.SuspendLayout()
        CType(Me.cbofontStyle.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spnFontSize.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPreview.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboFontName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        CType(Me.cboAppFontStyle.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spnAppFSize.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPreview2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboappFont.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lblPreview)
        Me.GroupBox1.Controls.Add(Me.cbofontStyle)
        Me.GroupBox1.Controls.Add(Me.spnFontSize)
        Me.GroupBox1.Controls.Add(Me.txtPreview)
        Me.GroupBox1.Controls.Add(Me.cboFontName)
        Me.GroupBox1.Controls.Add(Me.lblFontStyle)
        Me.GroupBox1.Controls.Add(Me.lblSize)
        Me.GroupBox1.Controls.Add(Me.lblFontName)
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(396, 163)
        Me.GroupBox1.TabIndex = 5
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Menu Font Settings"
        '
        'lblPreview
        '
        Me.lblPreview.AutoSize = True
        Me.lblPreview.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPreview.Location = New System.Drawing.Point(18, 83)
        Me.lblPreview.Name = "lblPreview"
        Me.lblPreview.Size = New System.Drawing.Size(57, 15)
        Me.lblPreview.TabIndex = 12
        Me.lblPreview.Text = "Preview"
        '
        'cbofontStyle
        '
        Me.cbofontStyle.Location = New System.Drawing.Point(98, 54)
        Me.cbofontStyle.Name = "cbofontStyle"
        Me.cbofontStyle.Properties.Appearance.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbofontStyle.Properties.Appearance.Options.UseFont = True
        Me.cbofontStyle.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbofontStyle.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cbofontStyle.Size = New System.Drawing.Size(134, 21)
        Me.cbofontStyle.TabIndex = 11
        '
        'spnFontSize
        '
        Me.spnFontSize.EditValue = New Decimal(New Integer() {8, 0, 0, 0})
        Me.spnFontSize.Location = New System.Drawing.Point(336, 24)
        Me.spnFontSize.MinimumSize = New System.Drawing.Size(1, 1)
        Me.spnFontSize.Name = "spnFontSize"
        Me.spnFontSize.Properties.Appearance.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.spnFontSize.Properties.Appearance.Options.UseFont = True
        Me.spnFontSize.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.spnFontSize.Properties.EditFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.spnFontSize.Properties.IsFloatValue = False
        Me.spnFontSize.Properties.Mask.EditMask = "N00"
        Me.spnFontSize.Properties.MaxValue = New Decimal(New Integer() {80, 0, 0, 0})
        Me.spnFontSize.Properties.MinValue = New Decimal(New Integer() {8, 0, 0, 0})
        Me.spnFontSize.Size = New System.Drawing.Size(50, 21)
        Me.spnFontSize.TabIndex = 10
        '
        'txtPreview
        '
        Me.txtPreview.Location = New System.Drawing.Point(18, 117)
        Me.txtPreview.Name = "txtPreview"
        Me.txtPreview.Properties.Appearance.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPreview.Properties.Appearance.Options.UseFont = True
        Me.txtPreview.Properties.Appearance.Options.UseTextOptions = True
        Me.txtPreview.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.txtPreview.Size = New System.Drawing.Size(317, 21)
        Me.txtPreview.TabIndex = 9
        '
        'cboFontName
        '
        Me.cboFontName.Location = New System.Drawing.Point(98, 24)
        Me.cboFontName.Name = "cboFontName"
        Me.cboFontName.Properties.Appearance.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboFontName.Properties.Appearance.Options.UseFont = True
        Me.cboFontName.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboFontName.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cboFontName.Size = New System.Drawing.Size(134, 21)
        Me.cboFontName.TabIndex = 8
        '
        'lblFontStyle
        '
        Me.lblFontStyle.AutoSize = True
        Me.lblFontStyle.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFontStyle.Location = New System.Drawing.Point(15, 57)
        Me.lblFontStyle.Name = "lblFontStyle"
        Me.lblFontStyle.Size = New System.Drawing.Size(70, 15)
        Me.lblFontStyle.TabIndex = 7
        Me.lblFontStyle.Text = "Font Style"
        '
        'lblSize
        '
        Me.lblSize.AutoSize = True
        Me.lblSize.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSize.Location = New System.Drawing.Point(282, 27)
        Me.lblSize.Name = "lblSize"
        Me.lblSize.Size = New System.Drawing.Size(35, 15)
        Me.lblSize.TabIndex = 6
        Me.lblSize.Text = "Size"
        '
        'lblFontName
        '
        Me.lblFontName.AutoSize = True
        Me.lblFontName.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFontName.Location = New System.Drawing.Point(15, 27)
        Me.lblFontName.Name = "lblFontName"
        Me.lblFontName.Size = New System.Drawing.Size(77, 15)
        Me.lblFontName.TabIndex = 5
        Me.lblFontName.Text = "Font Name"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.cboAppFontStyle)
        Me.GroupBox2.Controls.Add(Me.spnAppFSize)
        Me.GroupBox2.Controls.Add(Me.txtPreview2)
        Me.GroupBox2.Controls.Add(Me.cboappFont)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.Location = New System.Drawing.Point(12, 181)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(396, 163)
        Me.GroupBox2.TabIndex = 6
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Application Font Settings"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(18, 83)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(57, 15)
        Me.Label1.TabIndex = 12
        Me.Label1.Text = "Preview"
        '
        'cboAppFontStyle
        '
        Me.cboAppFontStyle.Location = New System.Drawing.Point(98, 54)
        Me.cboAppFontStyle.Name = "cboAppFontStyle"
        Me.cboAppFontStyle.Properties.Appearance.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboAppFontStyle.Properties.Appearance.Options.UseFont = True
        Me.cboAppFontStyle.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboAppFontStyle.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cboAppFontStyle.Size = New System.Drawing.Size(134, 21)
        Me.cboAppFontStyle.TabIndex = 11
        '
        'spnAppFSize
        '
        Me.spnAppFSize.EditValue = New Decimal(New Integer() {6, 0, 0, 0})
        Me.spnAppFSize.Location = New System.Drawing.Point(336, 24)
        Me.spnAppFSize.MinimumSize = New System.Drawing.Size(1, 1)
        Me.spnAppFSize.Name = "spnAppFSize"
        Me.spnAppFSize.Properties.Appearance.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.spnAppFSize.Properties.Appearance.Options.UseFont = True
        Me.spnAppFSize.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.spnAppFSize.Properties.EditFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.spnAppFSize.Properties.IsFloatValue = False
        Me.spnAppFSize.Properties.Mask.EditMask = "N00"
        Me.spnAppFSize.Properties.MaxValue = New Decimal(New Integer() {80, 0, 0, 0})
        Me.spnAppFSize.Properties.MinValue = New Decimal(New Integer() {6, 0, 0, 0})
        Me.spnAppFSize.Size = New System.Drawing.Size(50, 21)
        Me.spnAppFSize.TabIndex = 10
        '
        'txtPreview2
        '
        Me.txtPreview2.Location = New System.Drawing.Point(18, 117)
        Me.txtPreview2.Name = "txtPreview2"
        Me.txtPreview2.Properties.Appearance.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPreview2.Properties.Appearance.Options.UseFont = True
        Me.txtPreview2.Properties.Appearance.Options.UseTextOptions = True
        Me.txtPreview2.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.txtPreview2.Size = New System.Drawing.Size(317, 21)
        Me.txtPreview2.TabIndex = 9
        '
        'cboappFont
        '
        Me.cboappFont.Location = New System.Drawing.Point(98, 24)
        Me.cboappFont.Name = "cboappFont"
        Me.cboappFont.Properties.Appearance.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboappFont.Properties.Appearance.Options.UseFont = True
        Me.cboappFont.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboappFont.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cboappFont.Size = New System.Drawing.Size(134, 21)
        Me.cboappFont.TabIndex = 8
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(15, 57)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(70, 15)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "Font Style"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(282, 27)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(35, 15)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "Size"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(15, 27)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(77, 15)
        Me.Label4.TabIndex = 5
        Me.Label4.Text = "Font Name"
        '
        'Btnok
        '
        Me.Btnok.Location = New System.Drawing.Point(297, 364)
        Me.Btnok.Name = "Btnok"
        Me.Btnok.Size = New System.Drawing.Size(101, 23)
        Me.Btnok.TabIndex = 7
        Me.Btnok.Text = "&Save"
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(188, 364)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(103, 23)
        Me.btnCancel.TabIndex = 8
        Me.btnCancel.Text = "&Cancel"
        '
        'CustomFontDialog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(414, 399)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.Btnok)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "CustomFontDialog"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Font Dialog"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.cbofontStyle.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spnFontSize.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPreview.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboFontName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.cboAppFontStyle.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spnAppFSize.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPreview2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboappFont.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents spnFontSize As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents txtPreview As DevExpress.XtraEditors.TextEdit
    Friend WithEvents cboFontName As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents lblFontStyle As System.Windows.Forms.Label
    Friend WithEvents lblSize As System.Windows.Forms.Label
    Friend WithEvents lblFontName As System.Windows.Forms.Label
    Friend WithEvents cbofontStyle As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents lblPreview As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cboAppFontStyle As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents spnAppFSize As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents txtPreview2 As DevExpress.XtraEditors.TextEdit
    Friend WithEvents cboappFont As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Btnok As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnCancel As DevExpress.XtraEditors.SimpleButton
End Class
