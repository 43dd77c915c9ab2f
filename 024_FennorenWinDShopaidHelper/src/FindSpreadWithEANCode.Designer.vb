<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FindSpreadWithEANCode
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
        Me._lblCaption = New DevExpress.XtraEditors.LabelControl
        Me.BtnFind = New DevExpress.XtraEditors.SimpleButton
        Me.Lookup = New DevExpress.XtraEditors.LookUpEdit
        Me.GroupControl1 = New DevExpress.XtraEditors.GroupControl
        Me.OptEAN = New System.Windows.Forms.RadioButton
        Me.lblbnumber = New DevExpress.XtraEditors.LabelControl
        Me.OptName = New System.Windows.Forms.RadioButton
        Me.OptCode = New System.Windows.Forms.RadioButton
        Me.lblMode = New DevExpress.XtraEditors.LabelControl
        Me.txtscaneancode = New System.Windows.Forms.TextBox
        Me.btncancel = New DevExpress.XtraEditors.SimpleButton
        CType(Me.Lookup.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl1.SuspendLayout()
        Me.SuspendLayout()
        '
        '_lblCaption
        '
        Me._lblCaption.Location = New System.Drawing.Point(8, 47)
        Me._lblCaption.Name = "_lblCaption"
        Me._lblCaption.Size = New System.Drawing.Size(29, 13)
        Me._lblCaption.TabIndex = 0
        Me._lblCaption.Text = "Select"
        '
        'BtnFind
        '
        Me.BtnFind.Location = New System.Drawing.Point(257, 77)
        Me.BtnFind.Name = "BtnFind"
        Me.BtnFind.Size = New System.Drawing.Size(75, 23)
        Me.BtnFind.TabIndex = 1
        Me.BtnFind.Text = "F&ind"
        '
        'Lookup
        '
        Me.Lookup.EnterMoveNextControl = True
        Me.Lookup.Location = New System.Drawing.Point(59, 50)
        Me.Lookup.Name = "Lookup"
        Me.Lookup.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.Lookup.Size = New System.Drawing.Size(273, 20)
        Me.Lookup.TabIndex = 0
        '
        'GroupControl1
        '
        Me.GroupControl1.Controls.Add(Me.btncancel)
        Me.GroupControl1.Controls.Add(Me.txtscaneancode)
        Me.GroupControl1.Controls.Add(Me.OptEAN)
        Me.GroupControl1.Controls.Add(Me.lblbnumber)
        Me.GroupControl1.Controls.Add(Me.OptName)
        Me.GroupControl1.Controls.Add(Me.OptCode)
        Me.GroupControl1.Controls.Add(Me.lblMode)
        Me.GroupControl1.Controls.Add(Me._lblCaption)
        Me.GroupControl1.Controls.Add(Me.Lookup)
        Me.GroupControl1.Controls.Add(Me.BtnFind)
        Me.GroupControl1.Location = New System.Drawing.Point(2, -1)
        Me.GroupControl1.Name = "GroupControl1"
        Me.GroupControl1.Size = New System.Drawing.Size(336, 106)
        Me.GroupControl1.TabIndex = 4
        Me.GroupControl1.Text = "Find"
        '
        'OptEAN
        '
        Me.OptEAN.AutoSize = True
        Me.OptEAN.Location = New System.Drawing.Point(247, 26)
        Me.OptEAN.Name = "OptEAN"
        Me.OptEAN.Size = New System.Drawing.Size(60, 17)
        Me.OptEAN.TabIndex = 7
        Me.OptEAN.TabStop = True
        Me.OptEAN.Text = "B&y EAN"
        Me.OptEAN.UseVisualStyleBackColor = True
        '
        'lblbnumber
        '
        Me.lblbnumber.Appearance.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblbnumber.Appearance.ForeColor = System.Drawing.Color.Black
        Me.lblbnumber.Appearance.Options.UseFont = True
        Me.lblbnumber.Appearance.Options.UseForeColor = True
        Me.lblbnumber.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Horizontal
        Me.lblbnumber.Location = New System.Drawing.Point(98, 26)
        Me.lblbnumber.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblbnumber.Name = "lblbnumber"
        Me.lblbnumber.Size = New System.Drawing.Size(64, 13)
        Me.lblbnumber.TabIndex = 6
        Me.lblbnumber.Text = "Bill Number"
        Me.lblbnumber.Visible = False
        '
        'OptName
        '
        Me.OptName.AutoSize = True
        Me.OptName.Location = New System.Drawing.Point(170, 26)
        Me.OptName.Name = "OptName"
        Me.OptName.Size = New System.Drawing.Size(67, 17)
        Me.OptName.TabIndex = 3
        Me.OptName.TabStop = True
        Me.OptName.Text = "B&y Name"
        Me.OptName.UseVisualStyleBackColor = True
        '
        'OptCode
        '
        Me.OptCode.AutoSize = True
        Me.OptCode.Location = New System.Drawing.Point(102, 26)
        Me.OptCode.Name = "OptCode"
        Me.OptCode.Size = New System.Drawing.Size(65, 17)
        Me.OptCode.TabIndex = 2
        Me.OptCode.TabStop = True
        Me.OptCode.Text = "By C&ode"
        Me.OptCode.UseVisualStyleBackColor = True
        '
        'lblMode
        '
        Me.lblMode.Location = New System.Drawing.Point(8, 26)
        Me.lblMode.Name = "lblMode"
        Me.lblMode.Size = New System.Drawing.Size(72, 13)
        Me.lblMode.TabIndex = 5
        Me.lblMode.Text = "Selection Mode"
        '
        'txtscaneancode
        '
        Me.txtscaneancode.Location = New System.Drawing.Point(59, 50)
        Me.txtscaneancode.Name = "txtscaneancode"
        Me.txtscaneancode.Size = New System.Drawing.Size(272, 20)
        Me.txtscaneancode.TabIndex = 8
        '
        'btncancel
        '
        Me.btncancel.Location = New System.Drawing.Point(162, 76)
        Me.btncancel.Name = "btncancel"
        Me.btncancel.Size = New System.Drawing.Size(75, 23)
        Me.btncancel.TabIndex = 9
        Me.btncancel.Text = "&Cancel"
        '
        'FindSpreadWithEANCode
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.ClientSize = New System.Drawing.Size(339, 108)
        Me.Controls.Add(Me.GroupControl1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.ImeMode = System.Windows.Forms.ImeMode.[On]
        Me.KeyPreview = True
        Me.Name = "FindSpreadWithEANCode"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "FindinSpread"
        CType(Me.Lookup.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl1.ResumeLayout(False)
        Me.GroupControl1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents _lblCaption As DevExpress.XtraEditors.LabelControl
    Friend WithEvents BtnFind As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents Lookup As DevExpress.XtraEditors.LookUpEdit
    Friend WithEvents GroupControl1 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents OptName As System.Windows.Forms.RadioButton
    Friend WithEvents OptCode As System.Windows.Forms.RadioButton
    Friend WithEvents lblMode As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblbnumber As DevExpress.XtraEditors.LabelControl
    Friend WithEvents OptEAN As System.Windows.Forms.RadioButton
    Friend WithEvents txtscaneancode As System.Windows.Forms.TextBox
    Friend WithEvents btncancel As DevExpress.XtraEditors.SimpleButton

End Class
