<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class NewProduct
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
        Dim NumberCellType1 As FarPoint.Win.Spread.CellType.NumberCellType = New FarPoint.Win.Spread.CellType.NumberCellType()
        Dim TextCellType1 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType2 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim NumberCellType2 As FarPoint.Win.Spread.CellType.NumberCellType = New FarPoint.Win.Spread.CellType.NumberCellType()
        Dim DateTimeCellType1 As FarPoint.Win.Spread.CellType.DateTimeCellType = New FarPoint.Win.Spread.CellType.DateTimeCellType()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(NewProduct))
        Dim NumberCellType4 As FarPoint.Win.Spread.CellType.NumberCellType = New FarPoint.Win.Spread.CellType.NumberCellType()
        Dim NumberCellType5 As FarPoint.Win.Spread.CellType.NumberCellType = New FarPoint.Win.Spread.CellType.NumberCellType()
        Dim NumberCellType6 As FarPoint.Win.Spread.CellType.NumberCellType = New FarPoint.Win.Spread.CellType.NumberCellType()
        Dim NumberCellType7 As FarPoint.Win.Spread.CellType.NumberCellType = New FarPoint.Win.Spread.CellType.NumberCellType()
        Dim NumberCellType8 As FarPoint.Win.Spread.CellType.NumberCellType = New FarPoint.Win.Spread.CellType.NumberCellType()
        Dim TextCellType4 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim NumberCellType9 As FarPoint.Win.Spread.CellType.NumberCellType = New FarPoint.Win.Spread.CellType.NumberCellType()
        Dim NumberCellType10 As FarPoint.Win.Spread.CellType.NumberCellType = New FarPoint.Win.Spread.CellType.NumberCellType()
        Me.sprProduct = New FarPoint.Win.Spread.FpSpread()
        Me.sprProduct_Sheet1 = New FarPoint.Win.Spread.SheetView()
        Me.btnOk = New DevExpress.XtraEditors.SimpleButton()
        Me.BtnCancel = New DevExpress.XtraEditors.SimpleButton()
        CType(Me.sprProduct, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sprProduct_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'sprProduct
        '
        Me.sprProduct.AccessibleDescription = "sprProduct, Sheet1, Row 0, Column 0, Product Code "
        Me.sprProduct.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(241, Byte), Integer))
        Me.sprProduct.HorizontalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.Never
        Me.sprProduct.Location = New System.Drawing.Point(12, 12)
        Me.sprProduct.Name = "sprProduct"
        Me.sprProduct.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.sprProduct.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.sprProduct_Sheet1})
        Me.sprProduct.Size = New System.Drawing.Size(337, 364)
        Me.sprProduct.TabIndex = 0
        Me.sprProduct.VerticalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.Never
        Me.sprProduct.SetViewportTopRow(0, 0, 1)
        '
        'sprProduct_Sheet1
        '
        Me.sprProduct_Sheet1.Reset()
        Me.sprProduct_Sheet1.SheetName = "Sheet1"
        '  Formulas and custom names must be loaded with R1C1 reference style
        Me.sprProduct_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.sprProduct_Sheet1.ColumnCount = 3
        Me.sprProduct_Sheet1.RowCount = 26
        Me.sprProduct_Sheet1.Cells.Get(0, 0).Value = "Product Code "
        NumberCellType1.DecimalPlaces = 0
        NumberCellType1.MaximumValue = 10000000.0R
        NumberCellType1.MinimumValue = -10000000.0R
        Me.sprProduct_Sheet1.Cells.Get(0, 1).CellType = NumberCellType1
        Me.sprProduct_Sheet1.Cells.Get(1, 0).Value = "Product Name "
        Me.sprProduct_Sheet1.Cells.Get(1, 1).CellType = TextCellType1
        Me.sprProduct_Sheet1.Cells.Get(2, 0).Value = "Alternate Product Code "
        Me.sprProduct_Sheet1.Cells.Get(2, 1).CellType = TextCellType2
        Me.sprProduct_Sheet1.Cells.Get(3, 0).Value = "Schedule Type "
        Me.sprProduct_Sheet1.Cells.Get(4, 0).Value = "Product Type "
        Me.sprProduct_Sheet1.Cells.Get(5, 0).Value = "Division "
        Me.sprProduct_Sheet1.Cells.Get(5, 1).BackColor = System.Drawing.Color.AliceBlue
        Me.sprProduct_Sheet1.Cells.Get(6, 0).Value = "Unit Description "
        Me.sprProduct_Sheet1.Cells.Get(6, 1).BackColor = System.Drawing.Color.AliceBlue
        Me.sprProduct_Sheet1.Cells.Get(7, 0).Value = "Stock "
        NumberCellType2.DecimalPlaces = 0
        NumberCellType2.MaximumValue = 10000000.0R
        NumberCellType2.MinimumValue = -10000000.0R
        Me.sprProduct_Sheet1.Cells.Get(7, 1).CellType = NumberCellType2
        Me.sprProduct_Sheet1.Cells.Get(8, 0).Value = "Batch Description "
        Me.sprProduct_Sheet1.Cells.Get(9, 0).Value = "Expiry Date "
        DateTimeCellType1.Calendar = CType(resources.GetObject("DateTimeCellType1.Calendar"), System.Globalization.Calendar)
        DateTimeCellType1.CalendarSurroundingDaysColor = System.Drawing.SystemColors.GrayText
        DateTimeCellType1.DateDefault = New Date(2009, 11, 17, 15, 27, 50, 0)
        DateTimeCellType1.MaximumTime = System.TimeSpan.Parse("23:59:59.9999999")
        DateTimeCellType1.TimeDefault = New Date(2009, 11, 17, 15, 27, 50, 0)
        Me.sprProduct_Sheet1.Cells.Get(9, 1).CellType = DateTimeCellType1
        Me.sprProduct_Sheet1.Cells.Get(10, 0).Value = "Location "
        Me.sprProduct_Sheet1.Cells.Get(10, 1).BackColor = System.Drawing.Color.AliceBlue
        Me.sprProduct_Sheet1.Cells.Get(11, 0).Value = "Purchase Unit "
        NumberCellType4.DecimalPlaces = 0
        NumberCellType4.MaximumValue = 10000000.0R
        NumberCellType4.MinimumValue = -10000000.0R
        Me.sprProduct_Sheet1.Cells.Get(11, 1).CellType = NumberCellType4
        Me.sprProduct_Sheet1.Cells.Get(12, 0).Value = "Purchase Price "
        NumberCellType5.DecimalPlaces = 2
        Me.sprProduct_Sheet1.Cells.Get(12, 1).CellType = NumberCellType5
        Me.sprProduct_Sheet1.Cells.Get(13, 0).Value = "Purchase Tax "
        Me.sprProduct_Sheet1.Cells.Get(13, 1).BackColor = System.Drawing.Color.AliceBlue
        Me.sprProduct_Sheet1.Cells.Get(14, 0).Value = "Sale Unit "
        NumberCellType6.DecimalPlaces = 0
        NumberCellType6.MaximumValue = 10000000.0R
        NumberCellType6.MinimumValue = -10000000.0R
        Me.sprProduct_Sheet1.Cells.Get(14, 1).CellType = NumberCellType6
        Me.sprProduct_Sheet1.Cells.Get(15, 0).Value = "Sale Price "
        NumberCellType7.DecimalPlaces = 2
        Me.sprProduct_Sheet1.Cells.Get(15, 1).CellType = NumberCellType7
        Me.sprProduct_Sheet1.Cells.Get(16, 0).Value = "Sales Tax "
        Me.sprProduct_Sheet1.Cells.Get(16, 1).BackColor = System.Drawing.Color.AliceBlue
        Me.sprProduct_Sheet1.Cells.Get(17, 0).Value = "MRP "
        NumberCellType8.DecimalPlaces = 2
        Me.sprProduct_Sheet1.Cells.Get(17, 1).CellType = NumberCellType8
        Me.sprProduct_Sheet1.Cells.Get(18, 0).Value = "Bar Code"
        Me.sprProduct_Sheet1.Cells.Get(18, 1).CellType = TextCellType4
        Me.sprProduct_Sheet1.Cells.Get(19, 0).Value = "Department"
        Me.sprProduct_Sheet1.Cells.Get(19, 1).BackColor = System.Drawing.Color.AliceBlue
        Me.sprProduct_Sheet1.Cells.Get(20, 0).Value = "Class"
        Me.sprProduct_Sheet1.Cells.Get(20, 1).BackColor = System.Drawing.Color.AliceBlue
        Me.sprProduct_Sheet1.Cells.Get(21, 0).Value = "SubClass"
        Me.sprProduct_Sheet1.Cells.Get(21, 1).BackColor = System.Drawing.Color.AliceBlue
        Me.sprProduct_Sheet1.Cells.Get(22, 0).Value = "Minimum Stock"
        Me.sprProduct_Sheet1.Cells.Get(22, 1).CellType = NumberCellType9
        Me.sprProduct_Sheet1.Cells.Get(23, 0).Value = "Maximum Stock"
        Me.sprProduct_Sheet1.Cells.Get(23, 1).CellType = NumberCellType10
        Me.sprProduct_Sheet1.Cells.Get(24, 0).Value = "Packing"
        Me.sprProduct_Sheet1.Cells.Get(24, 1).BackColor = System.Drawing.Color.AliceBlue
        Me.sprProduct_Sheet1.Cells.Get(25, 0).Value = "PackageInfo"
        Me.sprProduct_Sheet1.ColumnHeader.Visible = False
        Me.sprProduct_Sheet1.Columns.Get(0).BackColor = System.Drawing.Color.LightYellow
        Me.sprProduct_Sheet1.Columns.Get(0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.sprProduct_Sheet1.Columns.Get(0).Locked = True
        Me.sprProduct_Sheet1.Columns.Get(0).Width = 150.0!
        Me.sprProduct_Sheet1.Columns.Get(1).Width = 182.0!
        Me.sprProduct_Sheet1.Columns.Get(2).Visible = False
        Me.sprProduct_Sheet1.RowHeader.Columns.Default.Resizable = False
        Me.sprProduct_Sheet1.RowHeader.Visible = False
        Me.sprProduct_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'btnOk
        '
        Me.btnOk.Appearance.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOk.Appearance.Options.UseFont = True
        Me.btnOk.Location = New System.Drawing.Point(274, 382)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(75, 23)
        Me.btnOk.TabIndex = 1
        Me.btnOk.Text = "&Ok"
        '
        'BtnCancel
        '
        Me.BtnCancel.Appearance.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnCancel.Appearance.Options.UseFont = True
        Me.BtnCancel.Location = New System.Drawing.Point(193, 382)
        Me.BtnCancel.Name = "BtnCancel"
        Me.BtnCancel.Size = New System.Drawing.Size(75, 23)
        Me.BtnCancel.TabIndex = 2
        Me.BtnCancel.Text = "&Cancel"
        '
        'Appearance
        '
        Me.Appearance.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Appearance.Options.UseFont = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(361, 409)
        Me.Controls.Add(Me.BtnCancel)
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.sprProduct)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.Name = "NewProduct"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "NewProduct"
        CType(Me.sprProduct, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sprProduct_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents sprProduct As FarPoint.Win.Spread.FpSpread
    Friend WithEvents sprProduct_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents btnOk As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents BtnCancel As DevExpress.XtraEditors.SimpleButton
End Class
