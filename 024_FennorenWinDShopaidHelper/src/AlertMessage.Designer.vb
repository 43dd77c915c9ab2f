<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AlertMessage
    Inherits DevExpress.XtraEditors.XtraForm

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Friend WithEvents lblAlert1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblAlert2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblAlert3 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Btncancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnOK As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.lblAlert1 = New DevExpress.XtraEditors.LabelControl()
        Me.lblAlert2 = New DevExpress.XtraEditors.LabelControl()
        Me.lblAlert3 = New DevExpress.XtraEditors.LabelControl()
        Me.Btncancel = New DevExpress.XtraEditors.SimpleButton()
        Me.btnOK = New DevExpress.XtraEditors.SimpleButton()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl()
        Me.SuspendLayout()
        '
        'lblAlert1
        '
        Me.lblAlert1.Appearance.Font = New System.Drawing.Font("Times New Roman", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAlert1.Appearance.Options.UseFont = True
        Me.lblAlert1.Location = New System.Drawing.Point(22, 18)
        Me.lblAlert1.Name = "lblAlert1"
        Me.lblAlert1.Size = New System.Drawing.Size(326, 24)
        Me.lblAlert1.TabIndex = 0
        Me.lblAlert1.Text = "It is not safe to do transactions using "
        '
        'lblAlert2
        '
        Me.lblAlert2.Appearance.Font = New System.Drawing.Font("Times New Roman", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAlert2.Appearance.Options.UseFont = True
        Me.lblAlert2.Location = New System.Drawing.Point(22, 50)
        Me.lblAlert2.Name = "lblAlert2"
        Me.lblAlert2.Size = New System.Drawing.Size(611, 24)
        Me.lblAlert2.TabIndex = 1
        Me.lblAlert2.Text = "It is suggested that you create additional user id and login using them."
        '
        'lblAlert3
        '
        Me.lblAlert3.Appearance.Font = New System.Drawing.Font("Times New Roman", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAlert3.Appearance.Options.UseFont = True
        Me.lblAlert3.Location = New System.Drawing.Point(22, 80)
        Me.lblAlert3.Name = "lblAlert3"
        Me.lblAlert3.Size = New System.Drawing.Size(295, 24)
        Me.lblAlert3.TabIndex = 2
        Me.lblAlert3.Text = "Do you wish to continue anyway?"
        '
        'Btncancel
        '
        Me.Btncancel.Appearance.Font = New System.Drawing.Font("Times New Roman", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Btncancel.Appearance.Options.UseFont = True
        Me.Btncancel.Location = New System.Drawing.Point(321, 123)
        Me.Btncancel.Name = "Btncancel"
        Me.Btncancel.Size = New System.Drawing.Size(117, 37)
        Me.Btncancel.TabIndex = 3
        Me.Btncancel.Text = "No"
        '
        'btnOK
        '
        Me.btnOK.Appearance.Font = New System.Drawing.Font("Times New Roman", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOK.Appearance.Options.UseFont = True
        Me.btnOK.Location = New System.Drawing.Point(189, 123)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(117, 37)
        Me.btnOK.TabIndex = 4
        Me.btnOK.Text = "Yes"
        '
        'LabelControl1
        '
        Me.LabelControl1.Appearance.Font = New System.Drawing.Font("Times New Roman", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl1.Appearance.ForeColor = System.Drawing.Color.Fuchsia
        Me.LabelControl1.Appearance.Options.UseFont = True
        Me.LabelControl1.Appearance.Options.UseForeColor = True
        Me.LabelControl1.Location = New System.Drawing.Point(354, 19)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(148, 24)
        Me.LabelControl1.TabIndex = 5
        Me.LabelControl1.Text = """Administrator"""
        '
        'LabelControl2
        '
        Me.LabelControl2.Appearance.Font = New System.Drawing.Font("Times New Roman", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl2.Appearance.Options.UseFont = True
        Me.LabelControl2.Location = New System.Drawing.Point(512, 19)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Size = New System.Drawing.Size(39, 24)
        Me.LabelControl2.TabIndex = 6
        Me.LabelControl2.Text = "role."
        '
        'AlertMessage
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(641, 172)
        Me.ControlBox = False
        Me.Controls.Add(Me.LabelControl2)
        Me.Controls.Add(Me.LabelControl1)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.Btncancel)
        Me.Controls.Add(Me.lblAlert3)
        Me.Controls.Add(Me.lblAlert2)
        Me.Controls.Add(Me.lblAlert1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AlertMessage"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = " Fennoren Pte Ltd (Shopaid.Net)"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
