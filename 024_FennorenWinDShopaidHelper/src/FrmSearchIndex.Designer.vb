Partial Class FrmSearchIndex
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Public WithEvents FpAutoList As FarPoint.Win.Spread.FpSpread
    Public WithEvents FpAutoList_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents ColorDialog1 As System.Windows.Forms.ColorDialog
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.FpAutoList = New FarPoint.Win.Spread.FpSpread
        Me.FpAutoList_Sheet1 = New FarPoint.Win.Spread.SheetView
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog
        CType(Me.FpAutoList, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FpAutoList_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'FpAutoList
        '
        Me.FpAutoList.About = "4.0.2001.2005"
        Me.FpAutoList.AccessibleDescription = "FpAutoList, Sheet1, Row 0, Column 0, "
        Me.FpAutoList.AllowUserZoom = False
        Me.FpAutoList.BackColor = System.Drawing.SystemColors.Control
        Me.FpAutoList.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FpAutoList.HorizontalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.Never
        Me.FpAutoList.Location = New System.Drawing.Point(0, 0)
        Me.FpAutoList.Name = "FpAutoList"
        Me.FpAutoList.ScrollBarShowMax = False
        Me.FpAutoList.ScrollTipPolicy = FarPoint.Win.Spread.ScrollTipPolicy.Horizontal
        Me.FpAutoList.SelectionBlockOptions = FarPoint.Win.Spread.SelectionBlockOptions.Columns
        Me.FpAutoList.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.FpAutoList_Sheet1})
        Me.FpAutoList.Size = New System.Drawing.Size(740, 216)
        Me.FpAutoList.TabIndex = 5
        Me.FpAutoList.TextTipDelay = 100
        Me.FpAutoList.VerticalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.Never
        '
        'FpAutoList_Sheet1
        '
        Me.FpAutoList_Sheet1.Reset()
        Me.FpAutoList_Sheet1.SheetName = "Sheet1"
        Me.FpAutoList_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.FpAutoList_Sheet1.RowCount = 496
        Me.FpAutoList_Sheet1.ActiveSkin = New FarPoint.Win.Spread.SheetSkin("wsstyle", System.Drawing.SystemColors.AppWorkspace, System.Drawing.Color.White, System.Drawing.Color.Black, System.Drawing.Color.FromArgb(CType(CType(222, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(222, Byte), Integer)), FarPoint.Win.Spread.GridLines.Both, System.Drawing.Color.FromArgb(CType(CType(107, Byte), Integer), CType(CType(105, Byte), Integer), CType(CType(107, Byte), Integer)), System.Drawing.Color.White, System.Drawing.Color.FromArgb(CType(CType(206, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(90, Byte), Integer)), System.Drawing.Color.White, System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(222, Byte), Integer)), System.Drawing.Color.White, True, True, True, True, True, "HeaderDefault", "HeaderDefault", "DataAreaDefault", "HeaderDefault")
        Me.FpAutoList_Sheet1.AlternatingRows.Get(0).Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FpAutoList_Sheet1.AlternatingRows.Get(1).Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FpAutoList_Sheet1.Cells.Get(0, 0).Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FpAutoList_Sheet1.Cells.Get(0, 0).Locked = True
        Me.FpAutoList_Sheet1.ColumnHeader.AutoText = FarPoint.Win.Spread.HeaderAutoText.Blank
        Me.FpAutoList_Sheet1.ColumnHeader.Columns.Default.Resizable = False
        Me.FpAutoList_Sheet1.ColumnHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.FpAutoList_Sheet1.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(107, Byte), Integer), CType(CType(105, Byte), Integer), CType(CType(107, Byte), Integer))
        Me.FpAutoList_Sheet1.ColumnHeader.DefaultStyle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.FpAutoList_Sheet1.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.FpAutoList_Sheet1.ColumnHeader.DefaultStyle.Locked = False
        Me.FpAutoList_Sheet1.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.FpAutoList_Sheet1.ColumnHeader.DefaultStyle.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.FpAutoList_Sheet1.ColumnHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.FpAutoList_Sheet1.ColumnHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.FpAutoList_Sheet1.Columns.Default.CanFocus = True
        Me.FpAutoList_Sheet1.Columns.Default.NoteIndicatorColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.FpAutoList_Sheet1.Columns.Default.Resizable = False
        Me.FpAutoList_Sheet1.Columns.Get(0).Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FpAutoList_Sheet1.Columns.Get(0).NoteIndicatorColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.FpAutoList_Sheet1.Columns.Get(1).Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FpAutoList_Sheet1.Columns.Get(1).ForeColor = System.Drawing.Color.Black
        Me.FpAutoList_Sheet1.Columns.Get(2).Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FpAutoList_Sheet1.Columns.Get(3).Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FpAutoList_Sheet1.Columns.Get(4).Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FpAutoList_Sheet1.Columns.Get(5).Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FpAutoList_Sheet1.Columns.Get(6).Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FpAutoList_Sheet1.DefaultStyle.BackColor = System.Drawing.Color.White
        Me.FpAutoList_Sheet1.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.FpAutoList_Sheet1.DefaultStyle.Locked = True
        Me.FpAutoList_Sheet1.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.FpAutoList_Sheet1.DefaultStyle.Parent = "DataAreaDefault"
        Me.FpAutoList_Sheet1.OperationMode = FarPoint.Win.Spread.OperationMode.SingleSelect
        Me.FpAutoList_Sheet1.RowHeader.AutoText = FarPoint.Win.Spread.HeaderAutoText.Blank
        Me.FpAutoList_Sheet1.RowHeader.Columns.Default.Resizable = False
        Me.FpAutoList_Sheet1.RowHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.FpAutoList_Sheet1.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(107, Byte), Integer), CType(CType(105, Byte), Integer), CType(CType(107, Byte), Integer))
        Me.FpAutoList_Sheet1.RowHeader.DefaultStyle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.FpAutoList_Sheet1.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.FpAutoList_Sheet1.RowHeader.DefaultStyle.Locked = False
        Me.FpAutoList_Sheet1.RowHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.FpAutoList_Sheet1.RowHeader.DefaultStyle.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.FpAutoList_Sheet1.RowHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.FpAutoList_Sheet1.RowHeader.Rows.Default.Resizable = False
        Me.FpAutoList_Sheet1.RowHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.FpAutoList_Sheet1.Rows.Default.CanFocus = True
        Me.FpAutoList_Sheet1.Rows.Default.Height = 21.0!
        Me.FpAutoList_Sheet1.Rows.Default.NoteIndicatorColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.FpAutoList_Sheet1.Rows.Default.Resizable = False
        Me.FpAutoList_Sheet1.SelectionPolicy = FarPoint.Win.Spread.Model.SelectionPolicy.Single
        Me.FpAutoList_Sheet1.SelectionStyle = FarPoint.Win.Spread.SelectionStyles.SelectionColors
        Me.FpAutoList_Sheet1.SelectionUnit = FarPoint.Win.Spread.Model.SelectionUnit.Row
        Me.FpAutoList_Sheet1.SheetCornerStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(107, Byte), Integer), CType(CType(105, Byte), Integer), CType(CType(107, Byte), Integer))
        Me.FpAutoList_Sheet1.SheetCornerStyle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.FpAutoList_Sheet1.SheetCornerStyle.ForeColor = System.Drawing.Color.White
        Me.FpAutoList_Sheet1.SheetCornerStyle.Locked = False
        Me.FpAutoList_Sheet1.SheetCornerStyle.Parent = "HeaderDefault"
        Me.FpAutoList_Sheet1.SheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.FpAutoList_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'Appearance.Font
        '
        Me.Appearance.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Appearance.Options.UseFont = True
        '
        'SpreadList
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 14)
        Me.ClientSize = New System.Drawing.Size(736, 210)
        Me.Controls.Add(Me.FpAutoList)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "SpreadList"
        Me.ShowInTaskbar = False
        Me.Text = "SpreadList"
        Me.TopMost = True
        CType(Me.FpAutoList, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FpAutoList_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
