<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UpdateNumberseriesNew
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
        Me.chkSelAll = New DevExpress.XtraEditors.CheckEdit
        Me.btnClose = New DevExpress.XtraEditors.SimpleButton
        Me.btnProcess = New DevExpress.XtraEditors.SimpleButton
        Me.sprSeries = New FarPoint.Win.Spread.FpSpread
        Me.sprSeries_Sheet1 = New FarPoint.Win.Spread.SheetView
        CType(Me.chkSelAll.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sprSeries, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sprSeries_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'chkSelAll
        '
        Me.chkSelAll.Location = New System.Drawing.Point(13, 375)
        Me.chkSelAll.Name = "chkSelAll"
        Me.chkSelAll.Properties.Caption = "&Select All"
        Me.chkSelAll.Size = New System.Drawing.Size(86, 19)
        Me.chkSelAll.TabIndex = 7
        '
        'btnClose
        '
        Me.btnClose.Appearance.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnClose.Appearance.Options.UseFont = True
        Me.btnClose.Location = New System.Drawing.Point(283, 375)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(85, 25)
        Me.btnClose.TabIndex = 6
        Me.btnClose.Text = "&Close"
        '
        'btnProcess
        '
        Me.btnProcess.Appearance.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnProcess.Appearance.Options.UseFont = True
        Me.btnProcess.Location = New System.Drawing.Point(392, 375)
        Me.btnProcess.Name = "btnProcess"
        Me.btnProcess.Size = New System.Drawing.Size(85, 25)
        Me.btnProcess.TabIndex = 5
        Me.btnProcess.Text = "&Update"
        '
        'sprSeries
        '
        Me.sprSeries.AccessibleDescription = "sprSeries, Sheet1, Row 0, Column 0, "
        Me.sprSeries.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(241, Byte), Integer))
        Me.sprSeries.HorizontalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.AsNeeded
        Me.sprSeries.Location = New System.Drawing.Point(2, 12)
        Me.sprSeries.Name = "sprSeries"
        Me.sprSeries.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.sprSeries.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.sprSeries_Sheet1})
        Me.sprSeries.Size = New System.Drawing.Size(475, 347)
        Me.sprSeries.TabIndex = 4
        Me.sprSeries.VerticalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.AsNeeded
        Me.sprSeries.SetActiveViewport(0, -1, -1)
        '
        'sprSeries_Sheet1
        '
        Me.sprSeries_Sheet1.Reset()
        Me.sprSeries_Sheet1.SheetName = "Sheet1"
        '  Formulas and Custom Names must be loaded with R1C1 reference style
        Me.sprSeries_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.sprSeries_Sheet1.ColumnCount = 5
        Me.sprSeries_Sheet1.RowCount = 0
        Me.sprSeries_Sheet1.ActiveColumnIndex = -1
        Me.sprSeries_Sheet1.ActiveRowIndex = -1
        Me.sprSeries_Sheet1.ColumnHeader.Cells.Get(0, 0).Value = "Select"
        Me.sprSeries_Sheet1.ColumnHeader.Cells.Get(0, 1).Value = "Series"
        Me.sprSeries_Sheet1.ColumnHeader.Cells.Get(0, 2).Value = "Module"
        Me.sprSeries_Sheet1.ColumnHeader.Cells.Get(0, 3).Value = "SeriesName"
        Me.sprSeries_Sheet1.ColumnHeader.Cells.Get(0, 4).Value = "TransId"
        Me.sprSeries_Sheet1.ColumnHeader.Rows.Get(0).Height = 26.0!
        Me.sprSeries_Sheet1.Columns.Get(0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.sprSeries_Sheet1.Columns.Get(0).Label = "Select"
        Me.sprSeries_Sheet1.Columns.Get(1).Label = "Series"
        Me.sprSeries_Sheet1.Columns.Get(1).Width = 250.0!
        Me.sprSeries_Sheet1.Columns.Get(2).Label = "Module"
        Me.sprSeries_Sheet1.Columns.Get(2).Width = 109.0!
        Me.sprSeries_Sheet1.Columns.Get(3).Label = "SeriesName"
        Me.sprSeries_Sheet1.Columns.Get(3).Visible = False
        Me.sprSeries_Sheet1.Columns.Get(4).Label = "TransId"
        Me.sprSeries_Sheet1.Columns.Get(4).Visible = False
        Me.sprSeries_Sheet1.RowHeader.Columns.Default.Resizable = True
        ' Formulas and Custom Names must be loaded with R1C1 reference style
        Me.sprSeries_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'UpdateNumberseriesNew
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(487, 413)
        Me.Controls.Add(Me.chkSelAll)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.btnProcess)
        Me.Controls.Add(Me.sprSeries)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "UpdateNumberseriesNew"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Update Last BillNumber"
        CType(Me.chkSelAll.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sprSeries, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sprSeries_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents chkSelAll As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents btnClose As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnProcess As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents sprSeries As FarPoint.Win.Spread.FpSpread
    Friend WithEvents sprSeries_Sheet1 As FarPoint.Win.Spread.SheetView
End Class
