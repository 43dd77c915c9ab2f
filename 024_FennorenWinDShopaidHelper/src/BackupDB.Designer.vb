Imports System.Threading.Thread

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BackupDB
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(BackupDB))
        Me.PrgBkup = New System.Windows.Forms.ProgressBar
        Me.lblMessage = New DevExpress.XtraEditors.LabelControl
        Me.lblPercent = New DevExpress.XtraEditors.LabelControl
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.picbkup = New System.Windows.Forms.PictureBox
        Me.lblmessage1 = New DevExpress.XtraEditors.LabelControl
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.lblMessage2 = New DevExpress.XtraEditors.LabelControl
        CType(Me.picbkup, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PrgBkup
        '
        Me.PrgBkup.ForeColor = System.Drawing.Color.Green
        Me.PrgBkup.Location = New System.Drawing.Point(16, 136)
        Me.PrgBkup.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.PrgBkup.Name = "PrgBkup"
        Me.PrgBkup.Size = New System.Drawing.Size(759, 35)
        Me.PrgBkup.Step = 5
        Me.PrgBkup.TabIndex = 0
        Me.PrgBkup.Value = 1
        Me.PrgBkup.Visible = False
        '
        'lblMessage
        '
        Me.lblMessage.Appearance.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMessage.Appearance.ForeColor = System.Drawing.Color.SaddleBrown
        Me.lblMessage.Appearance.Options.UseFont = True
        Me.lblMessage.Appearance.Options.UseForeColor = True
        Me.lblMessage.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Horizontal
        Me.lblMessage.Location = New System.Drawing.Point(268, 12)
        Me.lblMessage.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblMessage.Name = "lblMessage"
        Me.lblMessage.Size = New System.Drawing.Size(274, 25)
        Me.lblMessage.TabIndex = 1
        Me.lblMessage.Text = "Backup Process Started..."
        '
        'lblPercent
        '
        Me.lblPercent.Appearance.Font = New System.Drawing.Font("Times New Roman", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPercent.Appearance.ForeColor = System.Drawing.Color.MediumBlue
        Me.lblPercent.Appearance.Options.UseFont = True
        Me.lblPercent.Appearance.Options.UseForeColor = True
        Me.lblPercent.Location = New System.Drawing.Point(16, 92)
        Me.lblPercent.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblPercent.Name = "lblPercent"
        Me.lblPercent.Size = New System.Drawing.Size(0, 22)
        Me.lblPercent.TabIndex = 2
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "8-1.gif")
        '
        'picbkup
        '
        Me.picbkup.Image = CType(resources.GetObject("picbkup.Image"), System.Drawing.Image)
        Me.picbkup.Location = New System.Drawing.Point(239, 99)
        Me.picbkup.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.picbkup.Name = "picbkup"
        Me.picbkup.Size = New System.Drawing.Size(356, 15)
        Me.picbkup.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picbkup.TabIndex = 3
        Me.picbkup.TabStop = False
        '
        'lblmessage1
        '
        Me.lblmessage1.Appearance.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblmessage1.Appearance.ForeColor = System.Drawing.Color.Blue
        Me.lblmessage1.Appearance.Options.UseFont = True
        Me.lblmessage1.Appearance.Options.UseForeColor = True
        Me.lblmessage1.Location = New System.Drawing.Point(249, 12)
        Me.lblmessage1.Name = "lblmessage1"
        Me.lblmessage1.Size = New System.Drawing.Size(0, 18)
        Me.lblmessage1.TabIndex = 4
        Me.lblmessage1.Visible = False
        '
        'lblMessage2
        '
        Me.lblMessage2.Appearance.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMessage2.Appearance.ForeColor = System.Drawing.Color.SaddleBrown
        Me.lblMessage2.Appearance.Options.UseFont = True
        Me.lblMessage2.Appearance.Options.UseForeColor = True
        Me.lblMessage2.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Horizontal
        Me.lblMessage2.Location = New System.Drawing.Point(268, 51)
        Me.lblMessage2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblMessage2.Name = "lblMessage2"
        Me.lblMessage2.Size = New System.Drawing.Size(274, 25)
        Me.lblMessage2.TabIndex = 5
        Me.lblMessage2.Text = "Backup Process Started..."
        '
        'BackupDB
        '
        Me.Appearance.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Appearance.Options.UseFont = True
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.ClientSize = New System.Drawing.Size(897, 179)
        Me.Controls.Add(Me.lblMessage2)
        Me.Controls.Add(Me.lblMessage)
        Me.Controls.Add(Me.lblPercent)
        Me.Controls.Add(Me.PrgBkup)
        Me.Controls.Add(Me.picbkup)
        Me.Controls.Add(Me.lblmessage1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.MaximizeBox = False
        Me.Name = "BackupDB"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        CType(Me.picbkup, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PrgBkup As System.Windows.Forms.ProgressBar
    Friend WithEvents lblMessage As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblPercent As DevExpress.XtraEditors.LabelControl
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents picbkup As System.Windows.Forms.PictureBox
    Friend WithEvents lblmessage1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents lblMessage2 As DevExpress.XtraEditors.LabelControl
End Class
