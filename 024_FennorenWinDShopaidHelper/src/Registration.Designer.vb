<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Registration
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents CmdOk As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents CmdExit As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents txtReg2 As System.Windows.Forms.TextBox
    Friend WithEvents txtReg1 As System.Windows.Forms.TextBox
    Friend WithEvents txtSerial2 As System.Windows.Forms.TextBox
    Friend WithEvents TxtSerial1 As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lblReg8 As System.Windows.Forms.Label
    Friend WithEvents lblReg7 As System.Windows.Forms.Label
    Friend WithEvents lblReg6 As System.Windows.Forms.Label
    Friend WithEvents lblReg5 As System.Windows.Forms.Label
    Friend WithEvents lblReg4 As System.Windows.Forms.Label
    Friend WithEvents lblReg3 As System.Windows.Forms.Label
    Friend WithEvents lblReg2 As System.Windows.Forms.Label
    Friend WithEvents lblReg1 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.CmdOk = New DevExpress.XtraEditors.SimpleButton
        Me.CmdExit = New DevExpress.XtraEditors.SimpleButton
        Me.txtReg2 = New System.Windows.Forms.TextBox
        Me.txtReg1 = New System.Windows.Forms.TextBox
        Me.txtSerial2 = New System.Windows.Forms.TextBox
        Me.TxtSerial1 = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.lblReg8 = New System.Windows.Forms.Label
        Me.lblReg7 = New System.Windows.Forms.Label
        Me.lblReg6 = New System.Windows.Forms.Label
        Me.lblReg5 = New System.Windows.Forms.Label
        Me.lblReg4 = New System.Windows.Forms.Label
        Me.lblReg3 = New System.Windows.Forms.Label
        Me.lblReg2 = New System.Windows.Forms.Label
        Me.lblReg1 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.TextBox3 = New System.Windows.Forms.TextBox
        Me.TextBox2 = New System.Windows.Forms.TextBox
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'CmdOk
        '
        Me.CmdOk.Appearance.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdOk.Appearance.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CmdOk.Appearance.Options.UseFont = True
        Me.CmdOk.Appearance.Options.UseForeColor = True
        Me.CmdOk.Location = New System.Drawing.Point(212, 112)
        Me.CmdOk.Name = "CmdOk"
        Me.CmdOk.Size = New System.Drawing.Size(90, 25)
        Me.CmdOk.TabIndex = 14
        Me.CmdOk.Text = "&Ok"
        '
        'CmdExit
        '
        Me.CmdExit.Appearance.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdExit.Appearance.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CmdExit.Appearance.Options.UseFont = True
        Me.CmdExit.Appearance.Options.UseForeColor = True
        Me.CmdExit.Location = New System.Drawing.Point(110, 112)
        Me.CmdExit.Name = "CmdExit"
        Me.CmdExit.Size = New System.Drawing.Size(90, 25)
        Me.CmdExit.TabIndex = 15
        Me.CmdExit.Text = "&Cancel"
        '
        'txtReg2
        '
        Me.txtReg2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtReg2.Location = New System.Drawing.Point(255, 72)
        Me.txtReg2.MaxLength = 4
        Me.txtReg2.Name = "txtReg2"
        Me.txtReg2.Size = New System.Drawing.Size(67, 21)
        Me.txtReg2.TabIndex = 13
        '
        'txtReg1
        '
        Me.txtReg1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtReg1.Location = New System.Drawing.Point(168, 72)
        Me.txtReg1.MaxLength = 4
        Me.txtReg1.Name = "txtReg1"
        Me.txtReg1.Size = New System.Drawing.Size(67, 21)
        Me.txtReg1.TabIndex = 12
        '
        'txtSerial2
        '
        Me.txtSerial2.Enabled = False
        Me.txtSerial2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSerial2.Location = New System.Drawing.Point(16, 120)
        Me.txtSerial2.MaxLength = 4
        Me.txtSerial2.Name = "txtSerial2"
        Me.txtSerial2.Size = New System.Drawing.Size(67, 21)
        Me.txtSerial2.TabIndex = 2
        Me.txtSerial2.TabStop = False
        Me.txtSerial2.Visible = False
        '
        'TxtSerial1
        '
        Me.TxtSerial1.Enabled = False
        Me.TxtSerial1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtSerial1.Location = New System.Drawing.Point(16, 120)
        Me.TxtSerial1.MaxLength = 4
        Me.TxtSerial1.Name = "TxtSerial1"
        Me.TxtSerial1.Size = New System.Drawing.Size(67, 21)
        Me.TxtSerial1.TabIndex = 1
        Me.TxtSerial1.TabStop = False
        Me.TxtSerial1.Visible = False
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.SteelBlue
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label2.Location = New System.Drawing.Point(18, 69)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(133, 24)
        Me.Label2.TabIndex = 11
        Me.Label2.Text = "Registration Number : "
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.SteelBlue
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label1.Location = New System.Drawing.Point(55, 31)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(96, 16)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Serial Number : "
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.SteelBlue
        Me.GroupBox1.Controls.Add(Me.lblReg8)
        Me.GroupBox1.Controls.Add(Me.lblReg7)
        Me.GroupBox1.Controls.Add(Me.lblReg6)
        Me.GroupBox1.Controls.Add(Me.lblReg5)
        Me.GroupBox1.Controls.Add(Me.lblReg4)
        Me.GroupBox1.Controls.Add(Me.lblReg3)
        Me.GroupBox1.Controls.Add(Me.lblReg2)
        Me.GroupBox1.Controls.Add(Me.lblReg1)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.CmdOk)
        Me.GroupBox1.Controls.Add(Me.CmdExit)
        Me.GroupBox1.Controls.Add(Me.txtReg2)
        Me.GroupBox1.Controls.Add(Me.txtReg1)
        Me.GroupBox1.Controls.Add(Me.txtSerial2)
        Me.GroupBox1.Controls.Add(Me.TxtSerial1)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.GroupBox1.Location = New System.Drawing.Point(11, 7)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(335, 153)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Registration"
        '
        'lblReg8
        '
        Me.lblReg8.BackColor = System.Drawing.Color.White
        Me.lblReg8.ForeColor = System.Drawing.Color.Black
        Me.lblReg8.Location = New System.Drawing.Point(301, 36)
        Me.lblReg8.Name = "lblReg8"
        Me.lblReg8.Size = New System.Drawing.Size(16, 16)
        Me.lblReg8.TabIndex = 10
        Me.lblReg8.Text = "8"
        '
        'lblReg7
        '
        Me.lblReg7.BackColor = System.Drawing.Color.White
        Me.lblReg7.ForeColor = System.Drawing.Color.Black
        Me.lblReg7.Location = New System.Drawing.Point(285, 36)
        Me.lblReg7.Name = "lblReg7"
        Me.lblReg7.Size = New System.Drawing.Size(16, 16)
        Me.lblReg7.TabIndex = 9
        Me.lblReg7.Text = "7"
        '
        'lblReg6
        '
        Me.lblReg6.BackColor = System.Drawing.Color.White
        Me.lblReg6.ForeColor = System.Drawing.Color.Black
        Me.lblReg6.Location = New System.Drawing.Point(269, 36)
        Me.lblReg6.Name = "lblReg6"
        Me.lblReg6.Size = New System.Drawing.Size(16, 16)
        Me.lblReg6.TabIndex = 8
        Me.lblReg6.Text = "6"
        '
        'lblReg5
        '
        Me.lblReg5.BackColor = System.Drawing.Color.White
        Me.lblReg5.ForeColor = System.Drawing.Color.Black
        Me.lblReg5.Location = New System.Drawing.Point(253, 36)
        Me.lblReg5.Name = "lblReg5"
        Me.lblReg5.Size = New System.Drawing.Size(16, 16)
        Me.lblReg5.TabIndex = 7
        Me.lblReg5.Text = "5"
        '
        'lblReg4
        '
        Me.lblReg4.BackColor = System.Drawing.Color.White
        Me.lblReg4.ForeColor = System.Drawing.Color.Black
        Me.lblReg4.Location = New System.Drawing.Point(217, 36)
        Me.lblReg4.Name = "lblReg4"
        Me.lblReg4.Size = New System.Drawing.Size(16, 16)
        Me.lblReg4.TabIndex = 5
        Me.lblReg4.Text = "4"
        '
        'lblReg3
        '
        Me.lblReg3.BackColor = System.Drawing.Color.White
        Me.lblReg3.ForeColor = System.Drawing.Color.Black
        Me.lblReg3.Location = New System.Drawing.Point(201, 36)
        Me.lblReg3.Name = "lblReg3"
        Me.lblReg3.Size = New System.Drawing.Size(16, 16)
        Me.lblReg3.TabIndex = 4
        Me.lblReg3.Text = "3"
        '
        'lblReg2
        '
        Me.lblReg2.BackColor = System.Drawing.Color.White
        Me.lblReg2.ForeColor = System.Drawing.Color.Black
        Me.lblReg2.Location = New System.Drawing.Point(185, 36)
        Me.lblReg2.Name = "lblReg2"
        Me.lblReg2.Size = New System.Drawing.Size(16, 16)
        Me.lblReg2.TabIndex = 3
        Me.lblReg2.Text = "2"
        '
        'lblReg1
        '
        Me.lblReg1.BackColor = System.Drawing.Color.White
        Me.lblReg1.ForeColor = System.Drawing.Color.Black
        Me.lblReg1.Location = New System.Drawing.Point(169, 36)
        Me.lblReg1.Name = "lblReg1"
        Me.lblReg1.Size = New System.Drawing.Size(16, 16)
        Me.lblReg1.TabIndex = 2
        Me.lblReg1.Text = "1"
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.White
        Me.Label4.Location = New System.Drawing.Point(236, 71)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(13, 21)
        Me.Label4.TabIndex = 13
        Me.Label4.Text = "-"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.White
        Me.Label3.Location = New System.Drawing.Point(237, 36)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(13, 21)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "-"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label7
        '
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.PaleTurquoise
        Me.Label7.Location = New System.Drawing.Point(40, 209)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(104, 16)
        Me.Label7.TabIndex = 12
        Me.Label7.Text = "Number"
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.PaleTurquoise
        Me.Label6.Location = New System.Drawing.Point(40, 168)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(112, 13)
        Me.Label6.TabIndex = 11
        Me.Label6.Text = "Lower Case Letter"
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.PaleTurquoise
        Me.Label5.Location = New System.Drawing.Point(40, 189)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(112, 16)
        Me.Label5.TabIndex = 10
        Me.Label5.Text = "Upper Case Letter"
        '
        'TextBox3
        '
        Me.TextBox3.BackColor = System.Drawing.Color.Blue
        Me.TextBox3.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox3.Location = New System.Drawing.Point(16, 208)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(16, 17)
        Me.TextBox3.TabIndex = 9
        Me.TextBox3.TabStop = False
        '
        'TextBox2
        '
        Me.TextBox2.BackColor = System.Drawing.Color.Brown
        Me.TextBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox2.Location = New System.Drawing.Point(16, 188)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(16, 17)
        Me.TextBox2.TabIndex = 8
        Me.TextBox2.TabStop = False
        '
        'TextBox1
        '
        Me.TextBox1.BackColor = System.Drawing.Color.ForestGreen
        Me.TextBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox1.Location = New System.Drawing.Point(16, 168)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(16, 17)
        Me.TextBox1.TabIndex = 7
        Me.TextBox1.TabStop = False
        '
        'Registration
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 14)
        Me.BackColor = System.Drawing.Color.SteelBlue
        Me.ClientSize = New System.Drawing.Size(362, 239)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.TextBox3)
        Me.Controls.Add(Me.TextBox2)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.GroupBox1)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "Registration"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Setup"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
