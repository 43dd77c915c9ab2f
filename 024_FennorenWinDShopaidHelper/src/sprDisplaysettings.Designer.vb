<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class sprDisplaysettings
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
        Dim CheckBoxCellType1 As FarPoint.Win.Spread.CellType.CheckBoxCellType = New FarPoint.Win.Spread.CellType.CheckBoxCellType
        Dim CheckBoxCellType2 As FarPoint.Win.Spread.CellType.CheckBoxCellType = New FarPoint.Win.Spread.CellType.CheckBoxCellType
        Dim CheckBoxCellType3 As FarPoint.Win.Spread.CellType.CheckBoxCellType = New FarPoint.Win.Spread.CellType.CheckBoxCellType
        Dim CheckBoxCellType4 As FarPoint.Win.Spread.CellType.CheckBoxCellType = New FarPoint.Win.Spread.CellType.CheckBoxCellType
        Me.sprsettings = New FarPoint.Win.Spread.FpSpread
        Me.sprsettings_Sheet1 = New FarPoint.Win.Spread.SheetView
        Me.btncancel = New DevExpress.XtraEditors.SimpleButton
        Me.btnok = New DevExpress.XtraEditors.SimpleButton
        Me.lblHeader = New System.Windows.Forms.Label
        CType(Me.sprsettings, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sprsettings_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'sprsettings
        '
        Me.sprsettings.About = "4.0.2001.2005"
        Me.sprsettings.AccessibleDescription = "sprsettings, Sheet1, Row 0, Column 0, True"
        Me.sprsettings.AllowRowMove = True
        Me.sprsettings.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(241, Byte), Integer))
        Me.sprsettings.Location = New System.Drawing.Point(8, 37)
        Me.sprsettings.Name = "sprsettings"
        Me.sprsettings.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.sprsettings.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.sprsettings_Sheet1})
        Me.sprsettings.Size = New System.Drawing.Size(572, 339)
        Me.sprsettings.TabIndex = 0
        '
        'sprsettings_Sheet1
        '
        Me.sprsettings_Sheet1.Reset()
        Me.sprsettings_Sheet1.SheetName = "Sheet1"
        '  Formulas and custom names must be loaded with R1C1 reference style
        Me.sprsettings_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.sprsettings_Sheet1.ColumnCount = 5
        Me.sprsettings_Sheet1.RowCount = 1
        Me.sprsettings_Sheet1.Cells.Get(0, 0).Value = True
        Me.sprsettings_Sheet1.Cells.Get(0, 0).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprsettings_Sheet1.Cells.Get(0, 3).CellType = CheckBoxCellType1
        Me.sprsettings_Sheet1.Cells.Get(0, 3).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.sprsettings_Sheet1.ColumnHeader.Cells.Get(0, 0).Value = "Select"
        Me.sprsettings_Sheet1.ColumnHeader.Cells.Get(0, 1).Value = "Column Name"
        Me.sprsettings_Sheet1.ColumnHeader.Cells.Get(0, 2).Value = "Width"
        Me.sprsettings_Sheet1.ColumnHeader.Cells.Get(0, 3).Value = "Focus"
        Me.sprsettings_Sheet1.ColumnHeader.Cells.Get(0, 4).Value = "Locked"
        Me.sprsettings_Sheet1.Columns.Get(0).CellType = CheckBoxCellType2
        Me.sprsettings_Sheet1.Columns.Get(0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.sprsettings_Sheet1.Columns.Get(0).Label = "Select"
        Me.sprsettings_Sheet1.Columns.Get(0).Width = 56.0!
        Me.sprsettings_Sheet1.Columns.Get(1).Label = "Column Name"
        Me.sprsettings_Sheet1.Columns.Get(1).Width = 278.0!
        Me.sprsettings_Sheet1.Columns.Get(3).CellType = CheckBoxCellType3
        Me.sprsettings_Sheet1.Columns.Get(3).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.sprsettings_Sheet1.Columns.Get(3).Label = "Focus"
        Me.sprsettings_Sheet1.Columns.Get(4).CellType = CheckBoxCellType4
        Me.sprsettings_Sheet1.Columns.Get(4).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.sprsettings_Sheet1.Columns.Get(4).Label = "Locked"
        Me.sprsettings_Sheet1.Columns.Get(4).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.General
        Me.sprsettings_Sheet1.RowHeader.Columns.Default.Resizable = False
        Me.sprsettings_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'btncancel
        '
        Me.btncancel.Location = New System.Drawing.Point(413, 382)
        Me.btncancel.Name = "btncancel"
        Me.btncancel.Size = New System.Drawing.Size(75, 23)
        Me.btncancel.TabIndex = 1
        Me.btncancel.Text = "Cancel"
        '
        'btnok
        '
        Me.btnok.Location = New System.Drawing.Point(494, 382)
        Me.btnok.Name = "btnok"
        Me.btnok.Size = New System.Drawing.Size(75, 23)
        Me.btnok.TabIndex = 2
        Me.btnok.Text = "Apply"
        '
        'lblHeader
        '
        Me.lblHeader.AutoSize = True
        Me.lblHeader.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHeader.Location = New System.Drawing.Point(12, 9)
        Me.lblHeader.Name = "lblHeader"
        Me.lblHeader.Size = New System.Drawing.Size(45, 16)
        Me.lblHeader.TabIndex = 3
        Me.lblHeader.Text = "Label1"
        '
        'sprDisplaysettings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(592, 408)
        Me.Controls.Add(Me.lblHeader)
        Me.Controls.Add(Me.btnok)
        Me.Controls.Add(Me.btncancel)
        Me.Controls.Add(Me.sprsettings)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "sprDisplaysettings"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "sprDisplaysettings"
        CType(Me.sprsettings, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sprsettings_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents sprsettings As FarPoint.Win.Spread.FpSpread
    Friend WithEvents sprsettings_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents btncancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnok As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents lblHeader As System.Windows.Forms.Label
End Class
