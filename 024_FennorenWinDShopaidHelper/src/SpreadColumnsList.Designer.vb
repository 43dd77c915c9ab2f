<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SpreadColumnsList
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
        Dim NumberCellType2 As FarPoint.Win.Spread.CellType.NumberCellType = New FarPoint.Win.Spread.CellType.NumberCellType
        Dim CheckBoxCellType1 As FarPoint.Win.Spread.CellType.CheckBoxCellType = New FarPoint.Win.Spread.CellType.CheckBoxCellType
        Dim NumberCellType3 As FarPoint.Win.Spread.CellType.NumberCellType
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SpreadColumnsList))
        Dim CheckBoxCellType2 As FarPoint.Win.Spread.CellType.CheckBoxCellType = New FarPoint.Win.Spread.CellType.CheckBoxCellType
        Dim CheckBoxCellType3 As FarPoint.Win.Spread.CellType.CheckBoxCellType = New FarPoint.Win.Spread.CellType.CheckBoxCellType
        Dim CheckBoxCellType4 As FarPoint.Win.Spread.CellType.CheckBoxCellType = New FarPoint.Win.Spread.CellType.CheckBoxCellType
        Dim ComboBoxCellType1 As FarPoint.Win.Spread.CellType.ComboBoxCellType = New FarPoint.Win.Spread.CellType.ComboBoxCellType
        Dim BevelBorder1 As FarPoint.Win.BevelBorder = New FarPoint.Win.BevelBorder(FarPoint.Win.BevelBorderType.Lowered)
        Dim BevelBorder2 As FarPoint.Win.BevelBorder = New FarPoint.Win.BevelBorder(FarPoint.Win.BevelBorderType.Raised)
        Dim CompoundBorder1 As FarPoint.Win.CompoundBorder = New FarPoint.Win.CompoundBorder(BevelBorder1, BevelBorder2)
        Dim ButtonCellType1 As FarPoint.Win.Spread.CellType.ButtonCellType = New FarPoint.Win.Spread.CellType.ButtonCellType
        NumberCellType3 = New FarPoint.Win.Spread.CellType.NumberCellType
        Dim CheckBoxCellType5 As FarPoint.Win.Spread.CellType.CheckBoxCellType = New FarPoint.Win.Spread.CellType.CheckBoxCellType
        Dim CheckBoxCellType6 As FarPoint.Win.Spread.CellType.CheckBoxCellType = New FarPoint.Win.Spread.CellType.CheckBoxCellType
        Dim CheckBoxCellType7 As FarPoint.Win.Spread.CellType.CheckBoxCellType = New FarPoint.Win.Spread.CellType.CheckBoxCellType
        Dim CheckBoxCellType8 As FarPoint.Win.Spread.CellType.CheckBoxCellType = New FarPoint.Win.Spread.CellType.CheckBoxCellType
        Me.SprSpreadHeaders = New FarPoint.Win.Spread.FpSpread
        Me.SprSpreadHeaders_Sheet1 = New FarPoint.Win.Spread.SheetView
        Me.BtnUpdate = New DevExpress.XtraEditors.SimpleButton
        Me.BtnCancel = New DevExpress.XtraEditors.SimpleButton
        Me.SprSearch = New FarPoint.Win.Spread.FpSpread
        Me.SprSearch_Sheet1 = New FarPoint.Win.Spread.SheetView
        Me.InitialSpread = New FarPoint.Win.Spread.FpSpread
        Me.InitialSpread_Sheet1 = New FarPoint.Win.Spread.SheetView
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.PictureBox2 = New System.Windows.Forms.PictureBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.SimpleButton1 = New DevExpress.XtraEditors.SimpleButton
        Me.lbldelmsg = New System.Windows.Forms.Label
        CType(Me.SprSpreadHeaders, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SprSpreadHeaders_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SprSearch, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SprSearch_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.InitialSpread, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.InitialSpread_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'SprSpreadHeaders
        '
        Me.SprSpreadHeaders.AccessibleDescription = "SprSpreadHeaders, Sheet1, Row 0, Column 0, "
        Me.SprSpreadHeaders.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(241, Byte), Integer))
        Me.SprSpreadHeaders.HorizontalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.AsNeeded
        Me.SprSpreadHeaders.Location = New System.Drawing.Point(2, 32)
        Me.SprSpreadHeaders.Name = "SprSpreadHeaders"
        Me.SprSpreadHeaders.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SprSpreadHeaders.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.SprSpreadHeaders_Sheet1})
        Me.SprSpreadHeaders.Size = New System.Drawing.Size(625, 394)
        Me.SprSpreadHeaders.TabIndex = 252
        Me.SprSpreadHeaders.Visible = False
        '
        'SprSpreadHeaders_Sheet1
        '
        Me.SprSpreadHeaders_Sheet1.Reset()
        Me.SprSpreadHeaders_Sheet1.SheetName = "Sheet1"
        Me.SprSpreadHeaders_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        '
        'Formulas for Sheet1
        '
        Me.SprSpreadHeaders_Sheet1.ColumnCount = 7
        Me.SprSpreadHeaders_Sheet1.RowCount = 1
        Me.SprSpreadHeaders_Sheet1.ColumnHeader.Cells.Get(0, 0).Value = "Column No"
        Me.SprSpreadHeaders_Sheet1.ColumnHeader.Cells.Get(0, 1).Value = "Column Name"
        Me.SprSpreadHeaders_Sheet1.ColumnHeader.Cells.Get(0, 2).Value = "Width"
        Me.SprSpreadHeaders_Sheet1.ColumnHeader.Cells.Get(0, 3).Value = "Is Visible"
        Me.SprSpreadHeaders_Sheet1.ColumnHeader.Cells.Get(0, 4).Value = "Can Focus"
        Me.SprSpreadHeaders_Sheet1.ColumnHeader.Cells.Get(0, 5).Value = "Locked"
        Me.SprSpreadHeaders_Sheet1.ColumnHeader.Cells.Get(0, 6).Value = "Resizable"
        Me.SprSpreadHeaders_Sheet1.ColumnHeader.Rows.Get(0).Height = 33.0!
        Me.SprSpreadHeaders_Sheet1.Columns.Get(0).Label = "Column No"
        Me.SprSpreadHeaders_Sheet1.Columns.Get(0).Width = 59.0!
        Me.SprSpreadHeaders_Sheet1.Columns.Get(1).Label = "Column Name"
        Me.SprSpreadHeaders_Sheet1.Columns.Get(1).Locked = True
        Me.SprSpreadHeaders_Sheet1.Columns.Get(1).Width = 255.0!
        NumberCellType2.DecimalPlaces = 2
        Me.SprSpreadHeaders_Sheet1.Columns.Get(2).CellType = NumberCellType2
        Me.SprSpreadHeaders_Sheet1.Columns.Get(2).Label = "Width"
        Me.SprSpreadHeaders_Sheet1.Columns.Get(2).Width = 73.0!
        CheckBoxCellType1.Picture.False = CType(resources.GetObject("resource.False"), System.Drawing.Image)
        CheckBoxCellType1.Picture.True = CType(resources.GetObject("resource.True"), System.Drawing.Image)
        Me.SprSpreadHeaders_Sheet1.Columns.Get(3).CellType = CheckBoxCellType1
        Me.SprSpreadHeaders_Sheet1.Columns.Get(3).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.SprSpreadHeaders_Sheet1.Columns.Get(3).Label = "Is Visible"
        Me.SprSpreadHeaders_Sheet1.Columns.Get(3).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.SprSpreadHeaders_Sheet1.Columns.Get(3).Width = 61.0!
        CheckBoxCellType2.Picture.False = CType(resources.GetObject("resource.False1"), System.Drawing.Image)
        CheckBoxCellType2.Picture.True = CType(resources.GetObject("resource.True1"), System.Drawing.Image)
        Me.SprSpreadHeaders_Sheet1.Columns.Get(4).CellType = CheckBoxCellType2
        Me.SprSpreadHeaders_Sheet1.Columns.Get(4).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.SprSpreadHeaders_Sheet1.Columns.Get(4).Label = "Can Focus"
        Me.SprSpreadHeaders_Sheet1.Columns.Get(4).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.SprSpreadHeaders_Sheet1.Columns.Get(4).Width = 61.0!
        CheckBoxCellType3.Picture.False = CType(resources.GetObject("resource.False2"), System.Drawing.Image)
        CheckBoxCellType3.Picture.True = CType(resources.GetObject("resource.True2"), System.Drawing.Image)
        Me.SprSpreadHeaders_Sheet1.Columns.Get(5).CellType = CheckBoxCellType3
        Me.SprSpreadHeaders_Sheet1.Columns.Get(5).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.SprSpreadHeaders_Sheet1.Columns.Get(5).Label = "Locked"
        Me.SprSpreadHeaders_Sheet1.Columns.Get(5).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.SprSpreadHeaders_Sheet1.Columns.Get(5).Width = 61.0!
        Me.SprSpreadHeaders_Sheet1.Columns.Get(6).CellType = CheckBoxCellType4
        Me.SprSpreadHeaders_Sheet1.Columns.Get(6).Label = "Resizable"
        Me.SprSpreadHeaders_Sheet1.RowHeader.Columns.Default.Resizable = True
        Me.SprSpreadHeaders_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'BtnUpdate
        '
        Me.BtnUpdate.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.BtnUpdate.Appearance.Options.UseFont = True
        Me.BtnUpdate.Location = New System.Drawing.Point(514, 437)
        Me.BtnUpdate.Name = "BtnUpdate"
        Me.BtnUpdate.Size = New System.Drawing.Size(112, 26)
        Me.BtnUpdate.TabIndex = 253
        Me.BtnUpdate.Text = "&Update(F12)"
        '
        'BtnCancel
        '
        Me.BtnCancel.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.BtnCancel.Appearance.Options.UseFont = True
        Me.BtnCancel.Location = New System.Drawing.Point(395, 437)
        Me.BtnCancel.Name = "BtnCancel"
        Me.BtnCancel.Size = New System.Drawing.Size(112, 26)
        Me.BtnCancel.TabIndex = 254
        Me.BtnCancel.Text = "Canc&el"
        '
        'SprSearch
        '
        Me.SprSearch.AccessibleDescription = "SprSearch, Sheet1, Row 0, Column 0, "
        Me.SprSearch.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(241, Byte), Integer))
        Me.SprSearch.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SprSearch.EditModeReplace = True
        Me.SprSearch.HorizontalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.Never
        Me.SprSearch.Location = New System.Drawing.Point(3, 4)
        Me.SprSearch.Name = "SprSearch"
        Me.SprSearch.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SprSearch.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.SprSearch_Sheet1})
        Me.SprSearch.Size = New System.Drawing.Size(230, 24)
        Me.SprSearch.TabIndex = 255
        Me.SprSearch.VerticalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.Never
        '
        'SprSearch_Sheet1
        '
        Me.SprSearch_Sheet1.Reset()
        Me.SprSearch_Sheet1.SheetName = "Sheet1"
        Me.SprSearch_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        '
        'Formulas for Sheet1
        '
        Me.SprSearch_Sheet1.ColumnCount = 3
        Me.SprSearch_Sheet1.RowCount = 1
        Me.SprSearch_Sheet1.Cells.Get(0, 0).BackColor = System.Drawing.Color.LavenderBlush
        Me.SprSearch_Sheet1.Cells.Get(0, 0).Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SprSearch_Sheet1.Cells.Get(0, 0).ForeColor = System.Drawing.Color.Red
        Me.SprSearch_Sheet1.Cells.Get(0, 0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.SprSearch_Sheet1.Cells.Get(0, 0).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        ComboBoxCellType1.ButtonAlign = FarPoint.Win.ButtonAlign.Right
        ComboBoxCellType1.EditorValue = FarPoint.Win.Spread.CellType.EditorValue.ItemData
        ComboBoxCellType1.ItemData = New String() {"0", "1", "2"}
        ComboBoxCellType1.Items = New String() {"Starts With", "Contains", "End With"}
        Me.SprSearch_Sheet1.Cells.Get(0, 1).CellType = ComboBoxCellType1
        Me.SprSearch_Sheet1.Cells.Get(0, 1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.SprSearch_Sheet1.Cells.Get(0, 1).Value = "0"
        Me.SprSearch_Sheet1.Cells.Get(0, 1).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.SprSearch_Sheet1.Cells.Get(0, 2).Border = CompoundBorder1
        ButtonCellType1.ButtonColor2 = System.Drawing.SystemColors.ButtonFace
        ButtonCellType1.DarkColor = System.Drawing.SystemColors.ControlDarkDark
        ButtonCellType1.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        ButtonCellType1.HotkeyPrefix = System.Drawing.Text.HotkeyPrefix.Show
        ButtonCellType1.Text = "&Search"
        Me.SprSearch_Sheet1.Cells.Get(0, 2).CellType = ButtonCellType1
        Me.SprSearch_Sheet1.ColumnHeader.Visible = False
        Me.SprSearch_Sheet1.Columns.Get(0).Width = 227.0!
        Me.SprSearch_Sheet1.Columns.Get(1).Visible = False
        Me.SprSearch_Sheet1.Columns.Get(1).Width = 78.0!
        Me.SprSearch_Sheet1.Columns.Get(2).Visible = False
        Me.SprSearch_Sheet1.Columns.Get(2).Width = 83.0!
        Me.SprSearch_Sheet1.RowHeader.Columns.Default.Resizable = True
        Me.SprSearch_Sheet1.RowHeader.Visible = False
        Me.SprSearch_Sheet1.Rows.Get(0).Height = 22.0!
        Me.SprSearch_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'InitialSpread
        '
        Me.InitialSpread.AccessibleDescription = "InitialSpread, Sheet1, Row 0, Column 0, "
        Me.InitialSpread.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(241, Byte), Integer))
        Me.InitialSpread.HorizontalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.AsNeeded
        Me.InitialSpread.Location = New System.Drawing.Point(521, 2)
        Me.InitialSpread.Name = "InitialSpread"
        Me.InitialSpread.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.InitialSpread.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.InitialSpread_Sheet1})
        Me.InitialSpread.Size = New System.Drawing.Size(79, 24)
        Me.InitialSpread.TabIndex = 256
        Me.InitialSpread.Visible = False
        '
        'InitialSpread_Sheet1
        '
        Me.InitialSpread_Sheet1.Reset()
        Me.InitialSpread_Sheet1.SheetName = "Sheet1"
        Me.InitialSpread_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        '
        'Formulas for Sheet1
        '
        Me.InitialSpread_Sheet1.ColumnCount = 7
        Me.InitialSpread_Sheet1.RowCount = 1
        Me.InitialSpread_Sheet1.ColumnHeader.Cells.Get(0, 0).Value = "Column No"
        Me.InitialSpread_Sheet1.ColumnHeader.Cells.Get(0, 1).Value = "Column Name"
        Me.InitialSpread_Sheet1.ColumnHeader.Cells.Get(0, 2).Value = "Width"
        Me.InitialSpread_Sheet1.ColumnHeader.Cells.Get(0, 3).Value = "Is Visible"
        Me.InitialSpread_Sheet1.ColumnHeader.Cells.Get(0, 4).Value = "Can Focus"
        Me.InitialSpread_Sheet1.ColumnHeader.Cells.Get(0, 5).Value = "Locked"
        Me.InitialSpread_Sheet1.ColumnHeader.Cells.Get(0, 6).Value = "Resizable"
        Me.InitialSpread_Sheet1.ColumnHeader.Rows.Get(0).Height = 33.0!
        Me.InitialSpread_Sheet1.Columns.Get(0).Label = "Column No"
        Me.InitialSpread_Sheet1.Columns.Get(0).Width = 59.0!
        Me.InitialSpread_Sheet1.Columns.Get(1).Label = "Column Name"
        Me.InitialSpread_Sheet1.Columns.Get(1).Locked = True
        Me.InitialSpread_Sheet1.Columns.Get(1).Width = 255.0!
        NumberCellType3.DecimalPlaces = 2
        Me.InitialSpread_Sheet1.Columns.Get(2).CellType = NumberCellType3
        Me.InitialSpread_Sheet1.Columns.Get(2).Label = "Width"
        Me.InitialSpread_Sheet1.Columns.Get(2).Width = 73.0!
        CheckBoxCellType5.Picture.False = CType(resources.GetObject("resource.False3"), System.Drawing.Image)
        CheckBoxCellType5.Picture.True = CType(resources.GetObject("resource.True3"), System.Drawing.Image)
        Me.InitialSpread_Sheet1.Columns.Get(3).CellType = CheckBoxCellType5
        Me.InitialSpread_Sheet1.Columns.Get(3).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.InitialSpread_Sheet1.Columns.Get(3).Label = "Is Visible"
        Me.InitialSpread_Sheet1.Columns.Get(3).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.InitialSpread_Sheet1.Columns.Get(3).Width = 61.0!
        CheckBoxCellType6.Picture.False = CType(resources.GetObject("resource.False4"), System.Drawing.Image)
        CheckBoxCellType6.Picture.True = CType(resources.GetObject("resource.True4"), System.Drawing.Image)
        Me.InitialSpread_Sheet1.Columns.Get(4).CellType = CheckBoxCellType6
        Me.InitialSpread_Sheet1.Columns.Get(4).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.InitialSpread_Sheet1.Columns.Get(4).Label = "Can Focus"
        Me.InitialSpread_Sheet1.Columns.Get(4).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.InitialSpread_Sheet1.Columns.Get(4).Width = 61.0!
        CheckBoxCellType7.Picture.False = CType(resources.GetObject("resource.False5"), System.Drawing.Image)
        CheckBoxCellType7.Picture.True = CType(resources.GetObject("resource.True5"), System.Drawing.Image)
        Me.InitialSpread_Sheet1.Columns.Get(5).CellType = CheckBoxCellType7
        Me.InitialSpread_Sheet1.Columns.Get(5).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.InitialSpread_Sheet1.Columns.Get(5).Label = "Locked"
        Me.InitialSpread_Sheet1.Columns.Get(5).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.InitialSpread_Sheet1.Columns.Get(5).Width = 61.0!
        Me.InitialSpread_Sheet1.Columns.Get(6).CellType = CheckBoxCellType8
        Me.InitialSpread_Sheet1.Columns.Get(6).Label = "Resizable"
        Me.InitialSpread_Sheet1.Columns.Get(6).Visible = False
        Me.InitialSpread_Sheet1.RowHeader.Columns.Default.Resizable = True
        Me.InitialSpread_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.Red
        Me.PictureBox1.Location = New System.Drawing.Point(19, 428)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(12, 12)
        Me.PictureBox1.TabIndex = 257
        Me.PictureBox1.TabStop = False
        '
        'PictureBox2
        '
        Me.PictureBox2.BackColor = System.Drawing.Color.Blue
        Me.PictureBox2.Location = New System.Drawing.Point(19, 443)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(12, 12)
        Me.PictureBox2.TabIndex = 258
        Me.PictureBox2.TabStop = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(41, 427)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(102, 13)
        Me.Label1.TabIndex = 259
        Me.Label1.Text = "Dont Move Columns"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(41, 442)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(121, 13)
        Me.Label2.TabIndex = 260
        Me.Label2.Text = "Default Locked Columns"
        '
        'SimpleButton1
        '
        Me.SimpleButton1.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.SimpleButton1.Appearance.Options.UseFont = True
        Me.SimpleButton1.Location = New System.Drawing.Point(221, 437)
        Me.SimpleButton1.Name = "SimpleButton1"
        Me.SimpleButton1.Size = New System.Drawing.Size(168, 26)
        Me.SimpleButton1.TabIndex = 261
        Me.SimpleButton1.Text = "&Delete Modified Structure*"
        '
        'lbldelmsg
        '
        Me.lbldelmsg.AutoSize = True
        Me.lbldelmsg.Location = New System.Drawing.Point(39, 464)
        Me.lbldelmsg.Name = "lbldelmsg"
        Me.lbldelmsg.Size = New System.Drawing.Size(226, 13)
        Me.lbldelmsg.TabIndex = 262
        Me.lbldelmsg.Text = "* Delete Structure Needs to Restart the Form"
        '
        'SpreadColumnsList
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.ClientSize = New System.Drawing.Size(633, 484)
        Me.Controls.Add(Me.lbldelmsg)
        Me.Controls.Add(Me.SimpleButton1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.PictureBox2)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.InitialSpread)
        Me.Controls.Add(Me.SprSearch)
        Me.Controls.Add(Me.BtnCancel)
        Me.Controls.Add(Me.BtnUpdate)
        Me.Controls.Add(Me.SprSpreadHeaders)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "SpreadColumnsList"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "SpreadColumnsList"
        Me.TopMost = True
        CType(Me.SprSpreadHeaders, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SprSpreadHeaders_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SprSearch, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SprSearch_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.InitialSpread, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.InitialSpread_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents SprSpreadHeaders As FarPoint.Win.Spread.FpSpread
    Friend WithEvents SprSpreadHeaders_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents BtnUpdate As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents BtnCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents TempSpread As FarPoint.Win.Spread.FpSpread
    Friend WithEvents SprSearch_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents SprSearch As FarPoint.Win.Spread.FpSpread
    Friend WithEvents InitialSpread_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents InitialSpread As FarPoint.Win.Spread.FpSpread
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents SimpleButton1 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents lbldelmsg As System.Windows.Forms.Label
End Class
