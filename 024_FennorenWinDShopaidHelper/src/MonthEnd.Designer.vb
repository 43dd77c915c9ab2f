Imports FarPoint.Win
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Excel
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MonthEnd
    Inherits System.Windows.Forms.Form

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
        Dim TextCellType1 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim DateTimeCellType10 As FarPoint.Win.Spread.CellType.DateTimeCellType = New FarPoint.Win.Spread.CellType.DateTimeCellType()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MonthEnd))
        Dim DateTimeCellType11 As FarPoint.Win.Spread.CellType.DateTimeCellType = New FarPoint.Win.Spread.CellType.DateTimeCellType()
        Dim DateTimeCellType12 As FarPoint.Win.Spread.CellType.DateTimeCellType = New FarPoint.Win.Spread.CellType.DateTimeCellType()
        Me.sprMonthEnd = New FarPoint.Win.Spread.FpSpread()
        Me.sprMonthEnd_Sheet1 = New FarPoint.Win.Spread.SheetView()
        Me.btnOk = New DevExpress.XtraEditors.SimpleButton()
        Me.btnCancel = New DevExpress.XtraEditors.SimpleButton()
        Me.lblHeader = New DevExpress.XtraEditors.LabelControl()
        CType(Me.sprMonthEnd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sprMonthEnd_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'sprMonthEnd
        '
        Me.sprMonthEnd.AccessibleDescription = "sprMonthEnd, Sheet1, Row 0, Column 0, Last Operating Date"
        Me.sprMonthEnd.AllowRowMove = True
        Me.sprMonthEnd.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(241, Byte), Integer))
        Me.sprMonthEnd.HorizontalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.Never
        Me.sprMonthEnd.Location = New System.Drawing.Point(62, 65)
        Me.sprMonthEnd.Name = "sprMonthEnd"
        Me.sprMonthEnd.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.sprMonthEnd.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.sprMonthEnd_Sheet1})
        Me.sprMonthEnd.Size = New System.Drawing.Size(333, 48)
        Me.sprMonthEnd.TabIndex = 1
        Me.sprMonthEnd.VerticalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.Never
        '
        'sprMonthEnd_Sheet1
        '
        Me.sprMonthEnd_Sheet1.Reset()
        Me.sprMonthEnd_Sheet1.SheetName = "Sheet1"
        Me.sprMonthEnd_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        '  Formulas and custom names must be loaded with R1C1 reference style
        Me.sprMonthEnd_Sheet1.ColumnCount = 2
        Me.sprMonthEnd_Sheet1.ColumnHeader.RowCount = 0
        Me.sprMonthEnd_Sheet1.RowCount = 2
        Me.sprMonthEnd_Sheet1.RowHeader.ColumnCount = 0
        Me.sprMonthEnd_Sheet1.Cells.Get(0, 0).CellType = TextCellType1
        Me.sprMonthEnd_Sheet1.Cells.Get(0, 0).Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sprMonthEnd_Sheet1.Cells.Get(0, 0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
        Me.sprMonthEnd_Sheet1.Cells.Get(0, 0).Value = "Last Operating Date"
        DateTimeCellType10.Calendar = CType(resources.GetObject("DateTimeCellType10.Calendar"), System.Globalization.Calendar)
        DateTimeCellType10.CalendarSurroundingDaysColor = System.Drawing.SystemColors.GrayText
        DateTimeCellType10.DateDefault = New Date(2011, 1, 19, 20, 27, 24, 0)
        DateTimeCellType10.MaximumTime = System.TimeSpan.Parse("23:59:59.9999999")
        DateTimeCellType10.TimeDefault = New Date(2011, 1, 19, 20, 27, 24, 0)
        Me.sprMonthEnd_Sheet1.Cells.Get(0, 1).CellType = DateTimeCellType10
        Me.sprMonthEnd_Sheet1.Cells.Get(0, 1).Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sprMonthEnd_Sheet1.Cells.Get(1, 0).Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sprMonthEnd_Sheet1.Cells.Get(1, 0).Value = "System Date"
        DateTimeCellType11.Calendar = CType(resources.GetObject("DateTimeCellType11.Calendar"), System.Globalization.Calendar)
        DateTimeCellType11.CalendarSurroundingDaysColor = System.Drawing.SystemColors.GrayText
        DateTimeCellType11.DateDefault = New Date(2011, 1, 19, 11, 39, 37, 0)
        DateTimeCellType11.MaximumTime = System.TimeSpan.Parse("23:59:59.9999999")
        DateTimeCellType11.TimeDefault = New Date(2011, 1, 19, 11, 39, 37, 0)
        Me.sprMonthEnd_Sheet1.Cells.Get(1, 1).CellType = DateTimeCellType11
        Me.sprMonthEnd_Sheet1.Cells.Get(1, 1).Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sprMonthEnd_Sheet1.Columns.Get(0).Locked = True
        Me.sprMonthEnd_Sheet1.Columns.Get(0).Width = 151.0!
        DateTimeCellType12.Calendar = CType(resources.GetObject("DateTimeCellType12.Calendar"), System.Globalization.Calendar)
        DateTimeCellType12.CalendarSurroundingDaysColor = System.Drawing.SystemColors.GrayText
        DateTimeCellType12.DateDefault = New Date(2011, 1, 19, 11, 33, 25, 0)
        DateTimeCellType12.MaximumTime = System.TimeSpan.Parse("23:59:59.9999999")
        DateTimeCellType12.TimeDefault = New Date(2011, 1, 19, 11, 33, 25, 0)
        Me.sprMonthEnd_Sheet1.Columns.Get(1).CellType = DateTimeCellType12
        Me.sprMonthEnd_Sheet1.Columns.Get(1).Locked = True
        Me.sprMonthEnd_Sheet1.Columns.Get(1).Width = 178.0!
        Me.sprMonthEnd_Sheet1.RowHeader.Columns.Default.Resizable = False
        Me.sprMonthEnd_Sheet1.Rows.Get(0).Height = 22.0!
        Me.sprMonthEnd_Sheet1.Rows.Get(1).Height = 22.0!
        Me.sprMonthEnd_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'btnOk
        '
        Me.btnOk.Appearance.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold)
        Me.btnOk.Appearance.Options.UseFont = True
        Me.btnOk.Location = New System.Drawing.Point(305, 140)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(90, 25)
        Me.btnOk.TabIndex = 12
        Me.btnOk.Text = "O&k"
        '
        'btnCancel
        '
        Me.btnCancel.Appearance.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold)
        Me.btnCancel.Appearance.Options.UseFont = True
        Me.btnCancel.Location = New System.Drawing.Point(209, 140)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(90, 25)
        Me.btnCancel.TabIndex = 11
        Me.btnCancel.Text = "&Cancel"
        '
        'lblHeader
        '
        Me.lblHeader.Appearance.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblHeader.Appearance.Options.UseFont = True
        Me.lblHeader.Location = New System.Drawing.Point(32, 12)
        Me.lblHeader.Name = "lblHeader"
        Me.lblHeader.Size = New System.Drawing.Size(0, 15)
        Me.lblHeader.TabIndex = 13
        '
        'MonthEnd
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(241, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(472, 177)
        Me.Controls.Add(Me.lblHeader)
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.sprMonthEnd)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "MonthEnd"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Month End"
        CType(Me.sprMonthEnd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sprMonthEnd_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents sprsettings As FarPoint.Win.Spread.FpSpread
    Friend WithEvents sprMonthEnd_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents btnOk As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents sprMonthEnd As FarPoint.Win.Spread.FpSpread
    Public WithEvents lblHeader As DevExpress.XtraEditors.LabelControl
End Class
