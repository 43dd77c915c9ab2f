Partial Class ProductUOMWtihTax
    Inherits DevExpress.XtraEditors.XtraForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim NumberCellType8 As FarPoint.Win.Spread.CellType.NumberCellType = New FarPoint.Win.Spread.CellType.NumberCellType
        Dim TextCellType8 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType
        Dim NumberCellType9 As FarPoint.Win.Spread.CellType.NumberCellType = New FarPoint.Win.Spread.CellType.NumberCellType
        Dim NumberCellType4 As FarPoint.Win.Spread.CellType.NumberCellType = New FarPoint.Win.Spread.CellType.NumberCellType
        Dim NumberCellType5 As FarPoint.Win.Spread.CellType.NumberCellType = New FarPoint.Win.Spread.CellType.NumberCellType
        Dim ComboBoxCellType1 As FarPoint.Win.Spread.CellType.ComboBoxCellType = New FarPoint.Win.Spread.CellType.ComboBoxCellType
        Dim NumberCellType2 As FarPoint.Win.Spread.CellType.NumberCellType = New FarPoint.Win.Spread.CellType.NumberCellType
        Dim ComboBoxCellType2 As FarPoint.Win.Spread.CellType.ComboBoxCellType = New FarPoint.Win.Spread.CellType.ComboBoxCellType
        Dim NumberCellType3 As FarPoint.Win.Spread.CellType.NumberCellType = New FarPoint.Win.Spread.CellType.NumberCellType
        Dim NumberCellType6 As FarPoint.Win.Spread.CellType.NumberCellType = New FarPoint.Win.Spread.CellType.NumberCellType
        Dim NumberCellType7 As FarPoint.Win.Spread.CellType.NumberCellType = New FarPoint.Win.Spread.CellType.NumberCellType
        Me.GrpTax = New DevExpress.XtraEditors.GroupControl
        Me.SprShowTax = New FarPoint.Win.Spread.FpSpread
        Me.SprShowTax_Sheet1 = New FarPoint.Win.Spread.SheetView
        Me.GrpUOM = New DevExpress.XtraEditors.GroupControl
        Me.SprShowUOM = New FarPoint.Win.Spread.FpSpread
        Me.SprShowUOM_Sheet1 = New FarPoint.Win.Spread.SheetView
        Me.PnlProductUOM = New DevExpress.XtraEditors.PanelControl
        Me.GrpProductUOM = New DevExpress.XtraEditors.GroupControl
        Me.GrpDefaultUOM = New DevExpress.XtraEditors.GroupControl
        Me.sprDefaultUOM = New FarPoint.Win.Spread.FpSpread
        Me.sprDefaultUOM_Sheet1 = New FarPoint.Win.Spread.SheetView
        Me.GroupControl3 = New DevExpress.XtraEditors.GroupControl
        Me.CboPriceUOM = New DevExpress.XtraEditors.ComboBoxEdit
        Me.lblPriceUOM = New System.Windows.Forms.Label
        Me.SprUOM = New FarPoint.Win.Spread.FpSpread
        Me.SprUOM_Sheet1 = New FarPoint.Win.Spread.SheetView
        Me.CboStockUOM = New DevExpress.XtraEditors.ComboBoxEdit
        Me.lblStockUOM = New System.Windows.Forms.Label
        Me.CboUOM = New DevExpress.XtraEditors.ComboBoxEdit
        Me.lblUOM = New System.Windows.Forms.Label
        Me.CboSingleUOM = New DevExpress.XtraEditors.ComboBoxEdit
        Me.lblSingleUOM = New System.Windows.Forms.Label
        Me.GroupControl2 = New DevExpress.XtraEditors.GroupControl
        Me.SprTax = New FarPoint.Win.Spread.FpSpread
        Me.SprTax_Sheet1 = New FarPoint.Win.Spread.SheetView
        Me.btnUpdate = New DevExpress.XtraEditors.SimpleButton
        Me.btnCancel = New DevExpress.XtraEditors.SimpleButton
        Me.lblProduct = New System.Windows.Forms.Label
        Me.lblProductName = New System.Windows.Forms.Label
        CType(Me.GrpTax, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpTax.SuspendLayout()
        CType(Me.SprShowTax, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SprShowTax_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GrpUOM, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpUOM.SuspendLayout()
        CType(Me.SprShowUOM, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SprShowUOM_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PnlProductUOM, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PnlProductUOM.SuspendLayout()
        CType(Me.GrpProductUOM, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpProductUOM.SuspendLayout()
        CType(Me.GrpDefaultUOM, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpDefaultUOM.SuspendLayout()
        CType(Me.sprDefaultUOM, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sprDefaultUOM_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupControl3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl3.SuspendLayout()
        CType(Me.CboPriceUOM.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SprUOM, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SprUOM_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CboStockUOM.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CboUOM.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CboSingleUOM.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl2.SuspendLayout()
        CType(Me.SprTax, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SprTax_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GrpTax
        '
        Me.GrpTax.AppearanceCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GrpTax.AppearanceCaption.Options.UseFont = True
        Me.GrpTax.Controls.Add(Me.SprShowTax)
        Me.GrpTax.Location = New System.Drawing.Point(5, 5)
        Me.GrpTax.Name = "GrpTax"
        Me.GrpTax.Size = New System.Drawing.Size(267, 114)
        Me.GrpTax.TabIndex = 1
        Me.GrpTax.Text = "Ta&x With Unit"
        '
        'SprShowTax
        '
        Me.SprShowTax.AccessibleDescription = "SprTax, Sheet1, Row 0, Column 0, Sales Tax"
        Me.SprShowTax.HorizontalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.Never
        Me.SprShowTax.Location = New System.Drawing.Point(3, 25)
        Me.SprShowTax.Name = "SprShowTax"
        Me.SprShowTax.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.SprShowTax_Sheet1})
        Me.SprShowTax.Size = New System.Drawing.Size(260, 85)
        Me.SprShowTax.TabIndex = 1
        Me.SprShowTax.VerticalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.Never
        '
        'SprShowTax_Sheet1
        '
        Me.SprShowTax_Sheet1.Reset()
        Me.SprShowTax_Sheet1.SheetName = "Sheet1"
        '  Formulas and custom names must be loaded with R1C1 reference style
        Me.SprShowTax_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.SprShowTax_Sheet1.ColumnCount = 2
        Me.SprShowTax_Sheet1.ColumnHeader.RowCount = 0
        Me.SprShowTax_Sheet1.RowCount = 4
        Me.SprShowTax_Sheet1.RowHeader.ColumnCount = 0
        Me.SprShowTax_Sheet1.Cells.Get(0, 0).Value = "Sales Tax"
        Me.SprShowTax_Sheet1.Cells.Get(0, 1).BackColor = System.Drawing.Color.White
        Me.SprShowTax_Sheet1.Cells.Get(0, 1).Locked = True
        Me.SprShowTax_Sheet1.Cells.Get(1, 0).Value = "Purchase Tax"
        Me.SprShowTax_Sheet1.Cells.Get(1, 1).Locked = True
        Me.SprShowTax_Sheet1.Cells.Get(2, 0).Value = "Stock Unit"
        Me.SprShowTax_Sheet1.Cells.Get(2, 1).Locked = True
        Me.SprShowTax_Sheet1.Cells.Get(3, 0).Value = "Price Unit "
        Me.SprShowTax_Sheet1.Cells.Get(3, 1).Locked = True
        Me.SprShowTax_Sheet1.Columns.Get(0).BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.SprShowTax_Sheet1.Columns.Get(0).Locked = True
        Me.SprShowTax_Sheet1.Columns.Get(0).Width = 81.0!
        Me.SprShowTax_Sheet1.Columns.Get(1).BackColor = System.Drawing.Color.White
        Me.SprShowTax_Sheet1.Columns.Get(1).Locked = True
        Me.SprShowTax_Sheet1.Columns.Get(1).Width = 173.0!
        Me.SprShowTax_Sheet1.RowHeader.Columns.Default.Resizable = False
        Me.SprShowTax_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'GrpUOM
        '
        Me.GrpUOM.AppearanceCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GrpUOM.AppearanceCaption.Options.UseFont = True
        Me.GrpUOM.Controls.Add(Me.SprShowUOM)
        Me.GrpUOM.Location = New System.Drawing.Point(8, 126)
        Me.GrpUOM.Name = "GrpUOM"
        Me.GrpUOM.Size = New System.Drawing.Size(547, 204)
        Me.GrpUOM.TabIndex = 2
        Me.GrpUOM.Text = "Unit of Measurement"
        '
        'SprShowUOM
        '
        Me.SprShowUOM.AccessibleDescription = "SprUOM, Sheet1, Row 0, Column 0, "
        Me.SprShowUOM.HorizontalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.AsNeeded
        Me.SprShowUOM.Location = New System.Drawing.Point(5, 25)
        Me.SprShowUOM.Name = "SprShowUOM"
        Me.SprShowUOM.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.SprShowUOM_Sheet1})
        Me.SprShowUOM.Size = New System.Drawing.Size(535, 171)
        Me.SprShowUOM.TabIndex = 4
        Me.SprShowUOM.VerticalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.AsNeeded
        '
        'SprShowUOM_Sheet1
        '
        Me.SprShowUOM_Sheet1.Reset()
        Me.SprShowUOM_Sheet1.SheetName = "Sheet1"
        '  Formulas and custom names must be loaded with R1C1 reference style
        Me.SprShowUOM_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.SprShowUOM_Sheet1.ColumnCount = 9
        Me.SprShowUOM_Sheet1.RowCount = 1
        Me.SprShowUOM_Sheet1.RowHeader.ColumnCount = 0
        NumberCellType8.DecimalPlaces = 0
        NumberCellType8.MaximumValue = 10000000.0!
        NumberCellType8.MinimumValue = -10000000.0!
        Me.SprShowUOM_Sheet1.Cells.Get(0, 3).CellType = NumberCellType8
        Me.SprShowUOM_Sheet1.Cells.Get(0, 6).Locked = False
        Me.SprShowUOM_Sheet1.ColumnHeader.Cells.Get(0, 0).ColumnSpan = 2
        Me.SprShowUOM_Sheet1.ColumnHeader.Cells.Get(0, 0).Value = "Conversion Unit"
        Me.SprShowUOM_Sheet1.ColumnHeader.Cells.Get(0, 1).Value = "DesUOM"
        Me.SprShowUOM_Sheet1.ColumnHeader.Cells.Get(0, 2).ColumnSpan = 2
        Me.SprShowUOM_Sheet1.ColumnHeader.Cells.Get(0, 2).Value = "Qty"
        Me.SprShowUOM_Sheet1.ColumnHeader.Cells.Get(0, 3).Value = "UOMQty"
        Me.SprShowUOM_Sheet1.ColumnHeader.Cells.Get(0, 4).Value = "Base Unit"
        Me.SprShowUOM_Sheet1.ColumnHeader.Cells.Get(0, 5).Value = "Rate"
        Me.SprShowUOM_Sheet1.ColumnHeader.Cells.Get(0, 6).Value = "Base UOM Qty"
        Me.SprShowUOM_Sheet1.ColumnHeader.Cells.Get(0, 7).Value = "Id"
        Me.SprShowUOM_Sheet1.ColumnHeader.Cells.Get(0, 8).Value = "Tag"
        Me.SprShowUOM_Sheet1.Columns.Get(0).Label = "Conversion Unit"
        Me.SprShowUOM_Sheet1.Columns.Get(0).Locked = True
        Me.SprShowUOM_Sheet1.Columns.Get(1).CellType = TextCellType8
        Me.SprShowUOM_Sheet1.Columns.Get(1).Label = "DesUOM"
        Me.SprShowUOM_Sheet1.Columns.Get(1).Width = 150.0!
        Me.SprShowUOM_Sheet1.Columns.Get(2).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.SprShowUOM_Sheet1.Columns.Get(2).Label = "Qty"
        Me.SprShowUOM_Sheet1.Columns.Get(2).Locked = True
        Me.SprShowUOM_Sheet1.Columns.Get(2).Width = 37.0!
        NumberCellType9.DecimalPlaces = 0
        NumberCellType9.MaximumValue = 10000000.0!
        NumberCellType9.MinimumValue = 0.0!
        Me.SprShowUOM_Sheet1.Columns.Get(3).CellType = NumberCellType9
        Me.SprShowUOM_Sheet1.Columns.Get(3).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.SprShowUOM_Sheet1.Columns.Get(3).Label = "UOMQty"
        Me.SprShowUOM_Sheet1.Columns.Get(3).Width = 102.0!
        Me.SprShowUOM_Sheet1.Columns.Get(4).Label = "Base Unit"
        Me.SprShowUOM_Sheet1.Columns.Get(4).Locked = True
        Me.SprShowUOM_Sheet1.Columns.Get(4).Width = 157.0!
        Me.SprShowUOM_Sheet1.Columns.Get(5).Label = "Rate"
        Me.SprShowUOM_Sheet1.Columns.Get(5).Visible = False
        Me.SprShowUOM_Sheet1.Columns.Get(6).Label = "Base UOM Qty"
        Me.SprShowUOM_Sheet1.Columns.Get(6).Visible = False
        Me.SprShowUOM_Sheet1.Columns.Get(6).Width = 104.0!
        NumberCellType4.DecimalPlaces = 0
        NumberCellType4.MaximumValue = 10000000.0!
        NumberCellType4.MinimumValue = 0.0!
        Me.SprShowUOM_Sheet1.Columns.Get(7).CellType = NumberCellType4
        Me.SprShowUOM_Sheet1.Columns.Get(7).Label = "Id"
        Me.SprShowUOM_Sheet1.Columns.Get(7).Visible = False
        NumberCellType5.DecimalPlaces = 0
        NumberCellType5.MaximumValue = 10000000.0!
        NumberCellType5.MinimumValue = 0.0!
        Me.SprShowUOM_Sheet1.Columns.Get(8).CellType = NumberCellType5
        Me.SprShowUOM_Sheet1.Columns.Get(8).Label = "Tag"
        Me.SprShowUOM_Sheet1.Columns.Get(8).Visible = False
        Me.SprShowUOM_Sheet1.RowHeader.Columns.Default.Resizable = False
        Me.SprShowUOM_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'PnlProductUOM
        '
        Me.PnlProductUOM.Controls.Add(Me.GrpTax)
        Me.PnlProductUOM.Controls.Add(Me.GrpUOM)
        Me.PnlProductUOM.Location = New System.Drawing.Point(3, 50)
        Me.PnlProductUOM.Name = "PnlProductUOM"
        Me.PnlProductUOM.Size = New System.Drawing.Size(568, 340)
        Me.PnlProductUOM.TabIndex = 3
        '
        'GrpProductUOM
        '
        Me.GrpProductUOM.Controls.Add(Me.GrpDefaultUOM)
        Me.GrpProductUOM.Controls.Add(Me.GroupControl3)
        Me.GrpProductUOM.Controls.Add(Me.CboUOM)
        Me.GrpProductUOM.Controls.Add(Me.lblUOM)
        Me.GrpProductUOM.Controls.Add(Me.CboSingleUOM)
        Me.GrpProductUOM.Controls.Add(Me.lblSingleUOM)
        Me.GrpProductUOM.Controls.Add(Me.GroupControl2)
        Me.GrpProductUOM.Location = New System.Drawing.Point(3, 50)
        Me.GrpProductUOM.Name = "GrpProductUOM"
        Me.GrpProductUOM.Size = New System.Drawing.Size(568, 481)
        Me.GrpProductUOM.TabIndex = 4
        '
        'GrpDefaultUOM
        '
        Me.GrpDefaultUOM.AppearanceCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GrpDefaultUOM.AppearanceCaption.Options.UseFont = True
        Me.GrpDefaultUOM.Controls.Add(Me.sprDefaultUOM)
        Me.GrpDefaultUOM.Location = New System.Drawing.Point(8, 376)
        Me.GrpDefaultUOM.Name = "GrpDefaultUOM"
        Me.GrpDefaultUOM.Size = New System.Drawing.Size(264, 99)
        Me.GrpDefaultUOM.TabIndex = 18
        Me.GrpDefaultUOM.TabStop = True
        Me.GrpDefaultUOM.Text = "Default Unit &of Measurement"
        '
        'sprDefaultUOM
        '
        Me.sprDefaultUOM.AccessibleDescription = "sprDefaultUOM, Sheet1, Row 0, Column 0, Purchase"
        Me.sprDefaultUOM.HorizontalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.Never
        Me.sprDefaultUOM.Location = New System.Drawing.Point(5, 27)
        Me.sprDefaultUOM.Name = "sprDefaultUOM"
        Me.sprDefaultUOM.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.sprDefaultUOM_Sheet1})
        Me.sprDefaultUOM.Size = New System.Drawing.Size(245, 65)
        Me.sprDefaultUOM.TabIndex = 5
        Me.sprDefaultUOM.VerticalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.Never
        '
        'sprDefaultUOM_Sheet1
        '
        Me.sprDefaultUOM_Sheet1.Reset()
        Me.sprDefaultUOM_Sheet1.SheetName = "Sheet1"
        '  Formulas and custom names must be loaded with R1C1 reference style
        Me.sprDefaultUOM_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.sprDefaultUOM_Sheet1.ColumnCount = 2
        Me.sprDefaultUOM_Sheet1.ColumnHeader.RowCount = 0
        Me.sprDefaultUOM_Sheet1.RowCount = 3
        Me.sprDefaultUOM_Sheet1.RowHeader.ColumnCount = 0
        Me.sprDefaultUOM_Sheet1.Cells.Get(0, 0).Value = "Purchase"
        Me.sprDefaultUOM_Sheet1.Cells.Get(1, 0).Value = "Sales "
        Me.sprDefaultUOM_Sheet1.Cells.Get(2, 0).Value = "Reports"
        Me.sprDefaultUOM_Sheet1.Columns.Get(0).BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.sprDefaultUOM_Sheet1.Columns.Get(0).Width = 77.0!
        ComboBoxCellType1.ButtonAlign = FarPoint.Win.ButtonAlign.Right
        Me.sprDefaultUOM_Sheet1.Columns.Get(1).CellType = ComboBoxCellType1
        Me.sprDefaultUOM_Sheet1.Columns.Get(1).Width = 159.0!
        Me.sprDefaultUOM_Sheet1.RowHeader.Columns.Default.Resizable = False
        Me.sprDefaultUOM_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'GroupControl3
        '
        Me.GroupControl3.AppearanceCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupControl3.AppearanceCaption.Options.UseFont = True
        Me.GroupControl3.Controls.Add(Me.CboPriceUOM)
        Me.GroupControl3.Controls.Add(Me.lblPriceUOM)
        Me.GroupControl3.Controls.Add(Me.SprUOM)
        Me.GroupControl3.Controls.Add(Me.CboStockUOM)
        Me.GroupControl3.Controls.Add(Me.lblStockUOM)
        Me.GroupControl3.Location = New System.Drawing.Point(8, 135)
        Me.GroupControl3.Name = "GroupControl3"
        Me.GroupControl3.Size = New System.Drawing.Size(550, 235)
        Me.GroupControl3.TabIndex = 17
        Me.GroupControl3.Text = "Unit of Measurement"
        '
        'CboPriceUOM
        '
        Me.CboPriceUOM.Location = New System.Drawing.Point(334, 31)
        Me.CboPriceUOM.Name = "CboPriceUOM"
        Me.CboPriceUOM.Properties.Appearance.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboPriceUOM.Properties.Appearance.Options.UseFont = True
        Me.CboPriceUOM.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CboPriceUOM.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.CboPriceUOM.Size = New System.Drawing.Size(147, 19)
        Me.CboPriceUOM.TabIndex = 3
        '
        'lblPriceUOM
        '
        Me.lblPriceUOM.AutoSize = True
        Me.lblPriceUOM.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPriceUOM.Location = New System.Drawing.Point(254, 32)
        Me.lblPriceUOM.Name = "lblPriceUOM"
        Me.lblPriceUOM.Size = New System.Drawing.Size(71, 13)
        Me.lblPriceUOM.TabIndex = 4
        Me.lblPriceUOM.Text = "Price Unit :"
        '
        'SprUOM
        '
        Me.SprUOM.AccessibleDescription = "sprUOMEdit, Sheet1, Row 0, Column 0, "
        Me.SprUOM.HorizontalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.AsNeeded
        Me.SprUOM.Location = New System.Drawing.Point(5, 58)
        Me.SprUOM.Name = "SprUOM"
        Me.SprUOM.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.SprUOM_Sheet1})
        Me.SprUOM.Size = New System.Drawing.Size(535, 171)
        Me.SprUOM.TabIndex = 4
        Me.SprUOM.VerticalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.AsNeeded
        '
        'SprUOM_Sheet1
        '
        Me.SprUOM_Sheet1.Reset()
        Me.SprUOM_Sheet1.SheetName = "Sheet1"
        '  Formulas and custom names must be loaded with R1C1 reference style
        Me.SprUOM_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.SprUOM_Sheet1.ColumnCount = 9
        Me.SprUOM_Sheet1.RowCount = 1
        Me.SprUOM_Sheet1.RowHeader.ColumnCount = 0
        NumberCellType2.DecimalPlaces = 0
        NumberCellType2.MaximumValue = 10000000.0!
        NumberCellType2.MinimumValue = 0.0!
        Me.SprUOM_Sheet1.Cells.Get(0, 3).CellType = NumberCellType2
        Me.SprUOM_Sheet1.Cells.Get(0, 6).Locked = False
        Me.SprUOM_Sheet1.ColumnHeader.Cells.Get(0, 0).ColumnSpan = 2
        Me.SprUOM_Sheet1.ColumnHeader.Cells.Get(0, 0).Value = "Conversion Unit"
        Me.SprUOM_Sheet1.ColumnHeader.Cells.Get(0, 1).Value = "DesUOM"
        Me.SprUOM_Sheet1.ColumnHeader.Cells.Get(0, 2).ColumnSpan = 2
        Me.SprUOM_Sheet1.ColumnHeader.Cells.Get(0, 2).Value = "Qty"
        Me.SprUOM_Sheet1.ColumnHeader.Cells.Get(0, 3).Value = "UOMQty"
        Me.SprUOM_Sheet1.ColumnHeader.Cells.Get(0, 4).Value = "Base Unit"
        Me.SprUOM_Sheet1.ColumnHeader.Cells.Get(0, 5).Value = "Rate"
        Me.SprUOM_Sheet1.ColumnHeader.Cells.Get(0, 6).Value = "Base UOM Qty"
        Me.SprUOM_Sheet1.ColumnHeader.Cells.Get(0, 7).Value = "Id"
        Me.SprUOM_Sheet1.ColumnHeader.Cells.Get(0, 8).Value = "Tag"
        ComboBoxCellType2.ButtonAlign = FarPoint.Win.ButtonAlign.Right
        Me.SprUOM_Sheet1.Columns.Get(1).CellType = ComboBoxCellType2
        Me.SprUOM_Sheet1.Columns.Get(1).Label = "DesUOM"
        Me.SprUOM_Sheet1.Columns.Get(1).Width = 150.0!
        Me.SprUOM_Sheet1.Columns.Get(2).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.SprUOM_Sheet1.Columns.Get(2).Label = "Qty"
        Me.SprUOM_Sheet1.Columns.Get(2).Width = 37.0!
        NumberCellType3.DecimalPlaces = 0
        NumberCellType3.MaximumValue = 10000000.0!
        NumberCellType3.MinimumValue = 0.0!
        Me.SprUOM_Sheet1.Columns.Get(3).CellType = NumberCellType3
        Me.SprUOM_Sheet1.Columns.Get(3).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.SprUOM_Sheet1.Columns.Get(3).Label = "UOMQty"
        Me.SprUOM_Sheet1.Columns.Get(3).Width = 102.0!
        Me.SprUOM_Sheet1.Columns.Get(4).Label = "Base Unit"
        Me.SprUOM_Sheet1.Columns.Get(4).Width = 157.0!
        Me.SprUOM_Sheet1.Columns.Get(5).Label = "Rate"
        Me.SprUOM_Sheet1.Columns.Get(5).Visible = False
        Me.SprUOM_Sheet1.Columns.Get(6).Label = "Base UOM Qty"
        Me.SprUOM_Sheet1.Columns.Get(6).Visible = False
        Me.SprUOM_Sheet1.Columns.Get(6).Width = 104.0!
        NumberCellType6.DecimalPlaces = 0
        NumberCellType6.MaximumValue = 10000000.0!
        NumberCellType6.MinimumValue = 0.0!
        Me.SprUOM_Sheet1.Columns.Get(7).CellType = NumberCellType6
        Me.SprUOM_Sheet1.Columns.Get(7).Label = "Id"
        Me.SprUOM_Sheet1.Columns.Get(7).Visible = False
        NumberCellType7.DecimalPlaces = 0
        NumberCellType7.MaximumValue = 10000000.0!
        NumberCellType7.MinimumValue = 0.0!
        Me.SprUOM_Sheet1.Columns.Get(8).CellType = NumberCellType7
        Me.SprUOM_Sheet1.Columns.Get(8).Label = "Tag"
        Me.SprUOM_Sheet1.Columns.Get(8).Visible = False
        Me.SprUOM_Sheet1.RowHeader.Columns.Default.Resizable = False
        Me.SprUOM_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'CboStockUOM
        '
        Me.CboStockUOM.Location = New System.Drawing.Point(101, 31)
        Me.CboStockUOM.Name = "CboStockUOM"
        Me.CboStockUOM.Properties.Appearance.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboStockUOM.Properties.Appearance.Options.UseFont = True
        Me.CboStockUOM.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CboStockUOM.Properties.HighlightedItemStyle = DevExpress.XtraEditors.HighlightStyle.Standard
        Me.CboStockUOM.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.CboStockUOM.Size = New System.Drawing.Size(147, 19)
        Me.CboStockUOM.TabIndex = 2
        '
        'lblStockUOM
        '
        Me.lblStockUOM.AutoSize = True
        Me.lblStockUOM.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStockUOM.Location = New System.Drawing.Point(14, 32)
        Me.lblStockUOM.Name = "lblStockUOM"
        Me.lblStockUOM.Size = New System.Drawing.Size(75, 13)
        Me.lblStockUOM.TabIndex = 0
        Me.lblStockUOM.Text = "Stoc&k Unit :"
        '
        'CboUOM
        '
        Me.CboUOM.Location = New System.Drawing.Point(337, 109)
        Me.CboUOM.Name = "CboUOM"
        Me.CboUOM.Properties.Appearance.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboUOM.Properties.Appearance.Options.UseFont = True
        Me.CboUOM.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CboUOM.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.CboUOM.Size = New System.Drawing.Size(147, 19)
        Me.CboUOM.TabIndex = 15
        '
        'lblUOM
        '
        Me.lblUOM.AutoSize = True
        Me.lblUOM.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUOM.Location = New System.Drawing.Point(289, 112)
        Me.lblUOM.Name = "lblUOM"
        Me.lblUOM.Size = New System.Drawing.Size(42, 13)
        Me.lblUOM.TabIndex = 16
        Me.lblUOM.Text = "Unit  :"
        '
        'CboSingleUOM
        '
        Me.CboSingleUOM.Location = New System.Drawing.Point(112, 109)
        Me.CboSingleUOM.Name = "CboSingleUOM"
        Me.CboSingleUOM.Properties.Appearance.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboSingleUOM.Properties.Appearance.Options.UseFont = True
        Me.CboSingleUOM.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CboSingleUOM.Properties.HighlightedItemStyle = DevExpress.XtraEditors.HighlightStyle.Standard
        Me.CboSingleUOM.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.CboSingleUOM.Size = New System.Drawing.Size(147, 19)
        Me.CboSingleUOM.TabIndex = 14
        '
        'lblSingleUOM
        '
        Me.lblSingleUOM.AutoSize = True
        Me.lblSingleUOM.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSingleUOM.Location = New System.Drawing.Point(13, 110)
        Me.lblSingleUOM.Name = "lblSingleUOM"
        Me.lblSingleUOM.Size = New System.Drawing.Size(86, 13)
        Me.lblSingleUOM.TabIndex = 13
        Me.lblSingleUOM.Text = "Multiple Unit :"
        '
        'GroupControl2
        '
        Me.GroupControl2.AppearanceCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupControl2.AppearanceCaption.Options.UseFont = True
        Me.GroupControl2.Controls.Add(Me.SprTax)
        Me.GroupControl2.Location = New System.Drawing.Point(5, 23)
        Me.GroupControl2.Name = "GroupControl2"
        Me.GroupControl2.Size = New System.Drawing.Size(305, 75)
        Me.GroupControl2.TabIndex = 1
        Me.GroupControl2.Text = "Ta&x"
        '
        'SprTax
        '
        Me.SprTax.AccessibleDescription = ""
        Me.SprTax.HorizontalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.Never
        Me.SprTax.Location = New System.Drawing.Point(3, 25)
        Me.SprTax.Name = "SprTax"
        Me.SprTax.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.SprTax_Sheet1})
        Me.SprTax.Size = New System.Drawing.Size(299, 46)
        Me.SprTax.TabIndex = 1
        Me.SprTax.VerticalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.Never
        '
        'SprTax_Sheet1
        '
        Me.SprTax_Sheet1.Reset()
        Me.SprTax_Sheet1.SheetName = "Sheet1"
        '  Formulas and custom names must be loaded with R1C1 reference style
        Me.SprTax_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.SprTax_Sheet1.ColumnCount = 2
        Me.SprTax_Sheet1.ColumnHeader.RowCount = 0
        Me.SprTax_Sheet1.RowCount = 2
        Me.SprTax_Sheet1.RowHeader.ColumnCount = 0
        Me.SprTax_Sheet1.Cells.Get(0, 0).Value = "Sales Tax"
        Me.SprTax_Sheet1.Cells.Get(1, 0).Value = "Purchase Tax"
        Me.SprTax_Sheet1.Columns.Get(0).BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.SprTax_Sheet1.Columns.Get(0).Locked = True
        Me.SprTax_Sheet1.Columns.Get(0).Width = 121.0!
        Me.SprTax_Sheet1.Columns.Get(1).BackColor = System.Drawing.Color.AliceBlue
        Me.SprTax_Sheet1.Columns.Get(1).Width = 173.0!
        Me.SprTax_Sheet1.RowHeader.Columns.Default.Resizable = False
        Me.SprTax_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'btnUpdate
        '
        Me.btnUpdate.Location = New System.Drawing.Point(461, 542)
        Me.btnUpdate.Name = "btnUpdate"
        Me.btnUpdate.Size = New System.Drawing.Size(100, 24)
        Me.btnUpdate.TabIndex = 249
        Me.btnUpdate.TabStop = False
        Me.btnUpdate.Text = "Update"
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(355, 542)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(100, 24)
        Me.btnCancel.TabIndex = 250
        Me.btnCancel.TabStop = False
        Me.btnCancel.Text = "&Cancel"
        '
        'lblProduct
        '
        Me.lblProduct.AutoSize = True
        Me.lblProduct.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProduct.Location = New System.Drawing.Point(106, 23)
        Me.lblProduct.Name = "lblProduct"
        Me.lblProduct.Size = New System.Drawing.Size(0, 13)
        Me.lblProduct.TabIndex = 254
        '
        'lblProductName
        '
        Me.lblProductName.AutoSize = True
        Me.lblProductName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProductName.Location = New System.Drawing.Point(9, 23)
        Me.lblProductName.Name = "lblProductName"
        Me.lblProductName.Size = New System.Drawing.Size(95, 13)
        Me.lblProductName.TabIndex = 253
        Me.lblProductName.Text = "Product Name :"
        '
        'ProductUOMWtihTax
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(580, 578)
        Me.Controls.Add(Me.lblProduct)
        Me.Controls.Add(Me.lblProductName)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnUpdate)
        Me.Controls.Add(Me.GrpProductUOM)
        Me.Controls.Add(Me.PnlProductUOM)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.Name = "ProductUOMWtihTax"
        Me.Text = "ProductUOM"
        CType(Me.GrpTax, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpTax.ResumeLayout(False)
        CType(Me.SprShowTax, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SprShowTax_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GrpUOM, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpUOM.ResumeLayout(False)
        CType(Me.SprShowUOM, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SprShowUOM_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PnlProductUOM, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PnlProductUOM.ResumeLayout(False)
        CType(Me.GrpProductUOM, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpProductUOM.ResumeLayout(False)
        Me.GrpProductUOM.PerformLayout()
        CType(Me.GrpDefaultUOM, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpDefaultUOM.ResumeLayout(False)
        CType(Me.sprDefaultUOM, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sprDefaultUOM_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GroupControl3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl3.ResumeLayout(False)
        Me.GroupControl3.PerformLayout()
        CType(Me.CboPriceUOM.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SprUOM, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SprUOM_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CboStockUOM.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CboUOM.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CboSingleUOM.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GroupControl2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl2.ResumeLayout(False)
        CType(Me.SprTax, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SprTax_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
