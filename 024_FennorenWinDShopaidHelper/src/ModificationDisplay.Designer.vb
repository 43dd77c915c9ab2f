<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ModificationDisplay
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
        Me.SprInformation = New FarPoint.Win.Spread.FpSpread
        Me.SprInformation_Sheet1 = New FarPoint.Win.Spread.SheetView
        Me.Btnok = New DevExpress.XtraEditors.SimpleButton
        Me.btnCancel = New DevExpress.XtraEditors.SimpleButton
        CType(Me.SprInformation, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SprInformation_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'SprInformation
        '
        Me.SprInformation.AccessibleDescription = "SprInformation, Sheet1, Row 0, Column 0, "
        Me.SprInformation.BackColor = System.Drawing.SystemColors.Control
        Me.SprInformation.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SprInformation.HorizontalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.Never
        Me.SprInformation.Location = New System.Drawing.Point(12, 12)
        Me.SprInformation.Name = "SprInformation"
        Me.SprInformation.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SprInformation.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.SprInformation_Sheet1})
        Me.SprInformation.Size = New System.Drawing.Size(586, 364)
        Me.SprInformation.TabIndex = 10
        Me.SprInformation.VerticalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.Never
        Me.SprInformation.SetActiveViewport(0, -1, -1)
        '
        'SprInformation_Sheet1
        '
        Me.SprInformation_Sheet1.Reset()
        Me.SprInformation_Sheet1.SheetName = "Sheet1"
        '  Formulas and custom names must be loaded with R1C1 reference style
        Me.SprInformation_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.SprInformation_Sheet1.ColumnCount = 3
        Me.SprInformation_Sheet1.RowCount = 0
        Me.SprInformation_Sheet1.ActiveColumnIndex = -1
        Me.SprInformation_Sheet1.ActiveRowIndex = -1
        Me.SprInformation_Sheet1.ColumnHeader.Cells.Get(0, 0).Value = "Field Name"
        Me.SprInformation_Sheet1.ColumnHeader.Cells.Get(0, 1).Value = "Previous Value"
        Me.SprInformation_Sheet1.ColumnHeader.Cells.Get(0, 2).Value = "Current Value"
        Me.SprInformation_Sheet1.ColumnHeader.Rows.Get(0).Height = 25.0!
        Me.SprInformation_Sheet1.Columns.Get(0).Label = "Field Name"
        Me.SprInformation_Sheet1.Columns.Get(0).Width = 186.0!
        Me.SprInformation_Sheet1.Columns.Get(1).Label = "Previous Value"
        Me.SprInformation_Sheet1.Columns.Get(1).Width = 162.0!
        Me.SprInformation_Sheet1.Columns.Get(2).Label = "Current Value"
        Me.SprInformation_Sheet1.Columns.Get(2).Width = 176.0!
        Me.SprInformation_Sheet1.OperationMode = FarPoint.Win.Spread.OperationMode.SingleSelect
        Me.SprInformation_Sheet1.RowHeader.Columns.Default.Resizable = False
        Me.SprInformation_Sheet1.SelectionPolicy = FarPoint.Win.Spread.Model.SelectionPolicy.Single
        Me.SprInformation_Sheet1.SelectionUnit = FarPoint.Win.Spread.Model.SelectionUnit.Row
        Me.SprInformation_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'Btnok
        '
        Me.Btnok.Appearance.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Btnok.Appearance.ForeColor = System.Drawing.Color.Black
        Me.Btnok.Appearance.Options.UseFont = True
        Me.Btnok.Appearance.Options.UseForeColor = True
        Me.Btnok.Location = New System.Drawing.Point(499, 388)
        Me.Btnok.Name = "Btnok"
        Me.Btnok.Size = New System.Drawing.Size(99, 24)
        Me.Btnok.TabIndex = 243
        Me.Btnok.Text = "&Ok"
        '
        'btnCancel
        '
        Me.btnCancel.Appearance.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold)
        Me.btnCancel.Appearance.ForeColor = System.Drawing.Color.Black
        Me.btnCancel.Appearance.Options.UseFont = True
        Me.btnCancel.Appearance.Options.UseForeColor = True
        Me.btnCancel.Location = New System.Drawing.Point(394, 388)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(99, 24)
        Me.btnCancel.TabIndex = 244
        Me.btnCancel.Text = "&Cancel"
        '
        'ModificationDisplay
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(610, 416)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.Btnok)
        Me.Controls.Add(Me.SprInformation)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ModificationDisplay"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "ModificationDisplay"
        CType(Me.SprInformation, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SprInformation_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents SprInformation As FarPoint.Win.Spread.FpSpread
    Public WithEvents SprInformation_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents Btnok As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnCancel As DevExpress.XtraEditors.SimpleButton
End Class
