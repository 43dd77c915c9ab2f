<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RExecutiveReport
    Inherits DevExpress.XtraReports.UI.XtraReport

    'XtraReport overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Report Designer
    Private components As System.ComponentModel.IContainer

    ' NOTE: The following procedure is required by the Report Designer
    ' It can be modified using the Report Designer.  
    ' Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Detail = New DevExpress.XtraReports.UI.DetailBand
        Me.XrTable2 = New DevExpress.XtraReports.UI.XRTable
        Me.XrTableRow2 = New DevExpress.XtraReports.UI.XRTableRow
        Me.cellPName = New DevExpress.XtraReports.UI.XRTableCell
        Me.cellPack = New DevExpress.XtraReports.UI.XRTableCell
        Me.cellOptStk = New DevExpress.XtraReports.UI.XRTableCell
        Me.cellOptStkVal = New DevExpress.XtraReports.UI.XRTableCell
        Me.cellPurQty = New DevExpress.XtraReports.UI.XRTableCell
        Me.cellPurVal = New DevExpress.XtraReports.UI.XRTableCell
        Me.cellPurFree = New DevExpress.XtraReports.UI.XRTableCell
        Me.cellPurRepQty = New DevExpress.XtraReports.UI.XRTableCell
        Me.CellTotPur = New DevExpress.XtraReports.UI.XRTableCell
        Me.cellsalQty = New DevExpress.XtraReports.UI.XRTableCell
        Me.cellsalFree = New DevExpress.XtraReports.UI.XRTableCell
        Me.CellSalRepQty = New DevExpress.XtraReports.UI.XRTableCell
        Me.cellTotSalQty = New DevExpress.XtraReports.UI.XRTableCell
        Me.cellSalVal = New DevExpress.XtraReports.UI.XRTableCell
        Me.cellClsQty = New DevExpress.XtraReports.UI.XRTableCell
        Me.cellClsVal = New DevExpress.XtraReports.UI.XRTableCell
        Me.cellOQty = New DevExpress.XtraReports.UI.XRTableCell
        Me.PageHeader = New DevExpress.XtraReports.UI.PageHeaderBand
        Me.XrTable1 = New DevExpress.XtraReports.UI.XRTable
        Me.XrTableRow1 = New DevExpress.XtraReports.UI.XRTableRow
        Me.hdPName = New DevExpress.XtraReports.UI.XRTableCell
        Me.hdPack = New DevExpress.XtraReports.UI.XRTableCell
        Me.hdOptStk = New DevExpress.XtraReports.UI.XRTableCell
        Me.hdOptStkVal = New DevExpress.XtraReports.UI.XRTableCell
        Me.hdPurQty = New DevExpress.XtraReports.UI.XRTableCell
        Me.hdPurVal = New DevExpress.XtraReports.UI.XRTableCell
        Me.hdPurFree = New DevExpress.XtraReports.UI.XRTableCell
        Me.hdPurRepQty = New DevExpress.XtraReports.UI.XRTableCell
        Me.hdTotPur = New DevExpress.XtraReports.UI.XRTableCell
        Me.hdSalQty = New DevExpress.XtraReports.UI.XRTableCell
        Me.hdSalFree = New DevExpress.XtraReports.UI.XRTableCell
        Me.hdSalRepQty = New DevExpress.XtraReports.UI.XRTableCell
        Me.hdTotSalQty = New DevExpress.XtraReports.UI.XRTableCell
        Me.hdSalValue = New DevExpress.XtraReports.UI.XRTableCell
        Me.hdClsQty = New DevExpress.XtraReports.UI.XRTableCell
        Me.hdClsValue = New DevExpress.XtraReports.UI.XRTableCell
        Me.XrTableCell1 = New DevExpress.XtraReports.UI.XRTableCell
        Me.PageFooter = New DevExpress.XtraReports.UI.PageFooterBand
        Me.ReportHeader = New DevExpress.XtraReports.UI.ReportHeaderBand
        Me.XrLabel2 = New DevExpress.XtraReports.UI.XRLabel
        Me.lblDivision = New DevExpress.XtraReports.UI.XRLabel
        Me.lblReportOn = New DevExpress.XtraReports.UI.XRLabel
        Me.lblBetweenDate = New DevExpress.XtraReports.UI.XRLabel
        Me.lblDistributorDetail = New DevExpress.XtraReports.UI.XRLabel
        Me.DetailReport = New DevExpress.XtraReports.UI.DetailReportBand
        Me.Detail1 = New DevExpress.XtraReports.UI.DetailBand
        Me.XrLabel4 = New DevExpress.XtraReports.UI.XRLabel
        Me.ReportFooter = New DevExpress.XtraReports.UI.ReportFooterBand
        Me.lblEnd = New DevExpress.XtraReports.UI.XRLabel
        Me.GroupFooter1 = New DevExpress.XtraReports.UI.GroupFooterBand
        Me.XrLabel1 = New DevExpress.XtraReports.UI.XRLabel
        Me.XrTable3 = New DevExpress.XtraReports.UI.XRTable
        Me.XrTableRow3 = New DevExpress.XtraReports.UI.XRTableRow
        Me.OpeStkVal = New DevExpress.XtraReports.UI.XRTableCell
        Me.PurVal = New DevExpress.XtraReports.UI.XRTableCell
        Me.SaleVal = New DevExpress.XtraReports.UI.XRTableCell
        Me.CloStkVal = New DevExpress.XtraReports.UI.XRTableCell
        CType(Me.XrTable2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.XrTable1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.XrTable3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'Detail
        '
        Me.Detail.Controls.AddRange(New DevExpress.XtraReports.UI.XRControl() {Me.XrTable2})
        Me.Detail.Height = 25
        Me.Detail.Name = "Detail"
        Me.Detail.Padding = New DevExpress.XtraPrinting.PaddingInfo(0, 0, 0, 0, 100.0!)
        Me.Detail.TextAlignment = DevExpress.XtraPrinting.TextAlignment.TopLeft
        '
        'XrTable2
        '
        Me.XrTable2.BorderColor = System.Drawing.Color.Black
        Me.XrTable2.Borders = DevExpress.XtraPrinting.BorderSide.Left Or DevExpress.XtraPrinting.BorderSide.Right Or DevExpress.XtraPrinting.BorderSide.Bottom
        Me.XrTable2.Location = New System.Drawing.Point(0, 0)
        Me.XrTable2.Name = "XrTable2"
        Me.XrTable2.Rows.AddRange(New DevExpress.XtraReports.UI.XRTableRow() {Me.XrTableRow2})
        Me.XrTable2.Size = New System.Drawing.Size(1358, 25)
        Me.XrTable2.StylePriority.UseBorderColor = False
        Me.XrTable2.StylePriority.UseBorders = False
        '
        'XrTableRow2
        '
        Me.XrTableRow2.Cells.AddRange(New DevExpress.XtraReports.UI.XRTableCell() {Me.cellPName, Me.cellPack, Me.cellOptStk, Me.cellOptStkVal, Me.cellPurQty, Me.cellPurVal, Me.cellPurFree, Me.cellPurRepQty, Me.CellTotPur, Me.cellsalQty, Me.cellsalFree, Me.CellSalRepQty, Me.cellTotSalQty, Me.cellSalVal, Me.cellClsQty, Me.cellClsVal, Me.cellOQty})
        Me.XrTableRow2.Name = "XrTableRow2"
        Me.XrTableRow2.Size = New System.Drawing.Size(1358, 25)
        '
        'cellPName
        '
        Me.cellPName.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.cellPName.Location = New System.Drawing.Point(0, 0)
        Me.cellPName.Name = "cellPName"
        Me.cellPName.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.cellPName.Size = New System.Drawing.Size(191, 25)
        Me.cellPName.StylePriority.UseFont = False
        Me.cellPName.StylePriority.UseTextAlignment = False
        Me.cellPName.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleLeft
        '
        'cellPack
        '
        Me.cellPack.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.cellPack.Location = New System.Drawing.Point(191, 0)
        Me.cellPack.Name = "cellPack"
        Me.cellPack.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.cellPack.Size = New System.Drawing.Size(44, 25)
        Me.cellPack.StylePriority.UseFont = False
        Me.cellPack.StylePriority.UseTextAlignment = False
        Me.cellPack.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'cellOptStk
        '
        Me.cellOptStk.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.cellOptStk.Location = New System.Drawing.Point(235, 0)
        Me.cellOptStk.Name = "cellOptStk"
        Me.cellOptStk.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.cellOptStk.Size = New System.Drawing.Size(65, 25)
        Me.cellOptStk.StylePriority.UseFont = False
        Me.cellOptStk.StylePriority.UseTextAlignment = False
        Me.cellOptStk.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'cellOptStkVal
        '
        Me.cellOptStkVal.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.cellOptStkVal.Location = New System.Drawing.Point(300, 0)
        Me.cellOptStkVal.Name = "cellOptStkVal"
        Me.cellOptStkVal.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.cellOptStkVal.Size = New System.Drawing.Size(67, 25)
        Me.cellOptStkVal.StylePriority.UseFont = False
        Me.cellOptStkVal.StylePriority.UseTextAlignment = False
        Me.cellOptStkVal.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'cellPurQty
        '
        Me.cellPurQty.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.cellPurQty.Location = New System.Drawing.Point(367, 0)
        Me.cellPurQty.Name = "cellPurQty"
        Me.cellPurQty.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.cellPurQty.Size = New System.Drawing.Size(67, 25)
        Me.cellPurQty.StylePriority.UseFont = False
        Me.cellPurQty.StylePriority.UseTextAlignment = False
        Me.cellPurQty.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'cellPurVal
        '
        Me.cellPurVal.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.cellPurVal.Location = New System.Drawing.Point(434, 0)
        Me.cellPurVal.Name = "cellPurVal"
        Me.cellPurVal.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.cellPurVal.Size = New System.Drawing.Size(90, 25)
        Me.cellPurVal.StylePriority.UseFont = False
        Me.cellPurVal.StylePriority.UseTextAlignment = False
        Me.cellPurVal.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'cellPurFree
        '
        Me.cellPurFree.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.cellPurFree.Location = New System.Drawing.Point(524, 0)
        Me.cellPurFree.Name = "cellPurFree"
        Me.cellPurFree.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.cellPurFree.Size = New System.Drawing.Size(84, 25)
        Me.cellPurFree.StylePriority.UseFont = False
        Me.cellPurFree.StylePriority.UseTextAlignment = False
        Me.cellPurFree.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'cellPurRepQty
        '
        Me.cellPurRepQty.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.cellPurRepQty.Location = New System.Drawing.Point(608, 0)
        Me.cellPurRepQty.Name = "cellPurRepQty"
        Me.cellPurRepQty.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.cellPurRepQty.Size = New System.Drawing.Size(78, 25)
        Me.cellPurRepQty.StylePriority.UseFont = False
        Me.cellPurRepQty.StylePriority.UseTextAlignment = False
        Me.cellPurRepQty.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'CellTotPur
        '
        Me.CellTotPur.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.CellTotPur.Location = New System.Drawing.Point(686, 0)
        Me.CellTotPur.Name = "CellTotPur"
        Me.CellTotPur.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.CellTotPur.Size = New System.Drawing.Size(80, 25)
        Me.CellTotPur.StylePriority.UseFont = False
        Me.CellTotPur.StylePriority.UseTextAlignment = False
        Me.CellTotPur.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'cellsalQty
        '
        Me.cellsalQty.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.cellsalQty.Location = New System.Drawing.Point(766, 0)
        Me.cellsalQty.Name = "cellsalQty"
        Me.cellsalQty.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.cellsalQty.Size = New System.Drawing.Size(84, 25)
        Me.cellsalQty.StylePriority.UseFont = False
        Me.cellsalQty.StylePriority.UseTextAlignment = False
        Me.cellsalQty.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'cellsalFree
        '
        Me.cellsalFree.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.cellsalFree.Location = New System.Drawing.Point(850, 0)
        Me.cellsalFree.Name = "cellsalFree"
        Me.cellsalFree.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.cellsalFree.Size = New System.Drawing.Size(88, 25)
        Me.cellsalFree.StylePriority.UseFont = False
        Me.cellsalFree.StylePriority.UseTextAlignment = False
        Me.cellsalFree.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'CellSalRepQty
        '
        Me.CellSalRepQty.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.CellSalRepQty.Location = New System.Drawing.Point(938, 0)
        Me.CellSalRepQty.Name = "CellSalRepQty"
        Me.CellSalRepQty.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.CellSalRepQty.Size = New System.Drawing.Size(69, 25)
        Me.CellSalRepQty.StylePriority.UseFont = False
        Me.CellSalRepQty.StylePriority.UseTextAlignment = False
        Me.CellSalRepQty.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'cellTotSalQty
        '
        Me.cellTotSalQty.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.cellTotSalQty.Location = New System.Drawing.Point(1007, 0)
        Me.cellTotSalQty.Name = "cellTotSalQty"
        Me.cellTotSalQty.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.cellTotSalQty.Size = New System.Drawing.Size(70, 25)
        Me.cellTotSalQty.StylePriority.UseFont = False
        Me.cellTotSalQty.StylePriority.UseTextAlignment = False
        Me.cellTotSalQty.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'cellSalVal
        '
        Me.cellSalVal.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.cellSalVal.Location = New System.Drawing.Point(1077, 0)
        Me.cellSalVal.Name = "cellSalVal"
        Me.cellSalVal.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.cellSalVal.Size = New System.Drawing.Size(62, 25)
        Me.cellSalVal.StylePriority.UseFont = False
        Me.cellSalVal.StylePriority.UseTextAlignment = False
        Me.cellSalVal.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'cellClsQty
        '
        Me.cellClsQty.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.cellClsQty.Location = New System.Drawing.Point(1139, 0)
        Me.cellClsQty.Name = "cellClsQty"
        Me.cellClsQty.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.cellClsQty.Size = New System.Drawing.Size(70, 25)
        Me.cellClsQty.StylePriority.UseFont = False
        Me.cellClsQty.StylePriority.UseTextAlignment = False
        Me.cellClsQty.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'cellClsVal
        '
        Me.cellClsVal.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.cellClsVal.Location = New System.Drawing.Point(1209, 0)
        Me.cellClsVal.Name = "cellClsVal"
        Me.cellClsVal.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.cellClsVal.Size = New System.Drawing.Size(82, 25)
        Me.cellClsVal.StylePriority.UseFont = False
        Me.cellClsVal.StylePriority.UseTextAlignment = False
        Me.cellClsVal.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'cellOQty
        '
        Me.cellOQty.Location = New System.Drawing.Point(1291, 0)
        Me.cellOQty.Name = "cellOQty"
        Me.cellOQty.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.cellOQty.Size = New System.Drawing.Size(67, 25)
        Me.cellOQty.StylePriority.UseTextAlignment = False
        Me.cellOQty.Text = "cellOQty"
        Me.cellOQty.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'PageHeader
        '
        Me.PageHeader.Controls.AddRange(New DevExpress.XtraReports.UI.XRControl() {Me.XrTable1})
        Me.PageHeader.Height = 25
        Me.PageHeader.Name = "PageHeader"
        Me.PageHeader.Padding = New DevExpress.XtraPrinting.PaddingInfo(0, 0, 0, 0, 100.0!)
        Me.PageHeader.TextAlignment = DevExpress.XtraPrinting.TextAlignment.TopLeft
        '
        'XrTable1
        '
        Me.XrTable1.BackColor = System.Drawing.Color.Transparent
        Me.XrTable1.BorderColor = System.Drawing.Color.Black
        Me.XrTable1.Borders = DevExpress.XtraPrinting.BorderSide.All
        Me.XrTable1.Location = New System.Drawing.Point(0, 0)
        Me.XrTable1.Name = "XrTable1"
        Me.XrTable1.Rows.AddRange(New DevExpress.XtraReports.UI.XRTableRow() {Me.XrTableRow1})
        Me.XrTable1.Size = New System.Drawing.Size(1358, 25)
        Me.XrTable1.StylePriority.UseBackColor = False
        Me.XrTable1.StylePriority.UseBorderColor = False
        Me.XrTable1.StylePriority.UseBorders = False
        '
        'XrTableRow1
        '
        Me.XrTableRow1.Cells.AddRange(New DevExpress.XtraReports.UI.XRTableCell() {Me.hdPName, Me.hdPack, Me.hdOptStk, Me.hdOptStkVal, Me.hdPurQty, Me.hdPurVal, Me.hdPurFree, Me.hdPurRepQty, Me.hdTotPur, Me.hdSalQty, Me.hdSalFree, Me.hdSalRepQty, Me.hdTotSalQty, Me.hdSalValue, Me.hdClsQty, Me.hdClsValue, Me.XrTableCell1})
        Me.XrTableRow1.Name = "XrTableRow1"
        Me.XrTableRow1.Size = New System.Drawing.Size(1358, 25)
        '
        'hdPName
        '
        Me.hdPName.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.hdPName.Location = New System.Drawing.Point(0, 0)
        Me.hdPName.Name = "hdPName"
        Me.hdPName.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.hdPName.Size = New System.Drawing.Size(191, 25)
        Me.hdPName.StylePriority.UseFont = False
        Me.hdPName.StylePriority.UseTextAlignment = False
        Me.hdPName.Text = "ProductName"
        Me.hdPName.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        '
        'hdPack
        '
        Me.hdPack.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.hdPack.Location = New System.Drawing.Point(191, 0)
        Me.hdPack.Name = "hdPack"
        Me.hdPack.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.hdPack.Size = New System.Drawing.Size(44, 25)
        Me.hdPack.StylePriority.UseFont = False
        Me.hdPack.StylePriority.UseTextAlignment = False
        Me.hdPack.Text = "Pack"
        Me.hdPack.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        '
        'hdOptStk
        '
        Me.hdOptStk.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.hdOptStk.Location = New System.Drawing.Point(235, 0)
        Me.hdOptStk.Name = "hdOptStk"
        Me.hdOptStk.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.hdOptStk.Size = New System.Drawing.Size(65, 25)
        Me.hdOptStk.StylePriority.UseFont = False
        Me.hdOptStk.StylePriority.UseTextAlignment = False
        Me.hdOptStk.Text = "OpenStk"
        Me.hdOptStk.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        '
        'hdOptStkVal
        '
        Me.hdOptStkVal.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.hdOptStkVal.Location = New System.Drawing.Point(300, 0)
        Me.hdOptStkVal.Name = "hdOptStkVal"
        Me.hdOptStkVal.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.hdOptStkVal.Size = New System.Drawing.Size(67, 25)
        Me.hdOptStkVal.StylePriority.UseFont = False
        Me.hdOptStkVal.StylePriority.UseTextAlignment = False
        Me.hdOptStkVal.Text = "OptStkVal"
        Me.hdOptStkVal.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        '
        'hdPurQty
        '
        Me.hdPurQty.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.hdPurQty.Location = New System.Drawing.Point(367, 0)
        Me.hdPurQty.Name = "hdPurQty"
        Me.hdPurQty.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.hdPurQty.Size = New System.Drawing.Size(67, 25)
        Me.hdPurQty.StylePriority.UseFont = False
        Me.hdPurQty.StylePriority.UseTextAlignment = False
        Me.hdPurQty.Text = "Pur.Qty"
        Me.hdPurQty.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        '
        'hdPurVal
        '
        Me.hdPurVal.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.hdPurVal.Location = New System.Drawing.Point(434, 0)
        Me.hdPurVal.Name = "hdPurVal"
        Me.hdPurVal.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.hdPurVal.Size = New System.Drawing.Size(90, 25)
        Me.hdPurVal.StylePriority.UseFont = False
        Me.hdPurVal.StylePriority.UseTextAlignment = False
        Me.hdPurVal.Text = "Pur.Value"
        Me.hdPurVal.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        '
        'hdPurFree
        '
        Me.hdPurFree.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.hdPurFree.Location = New System.Drawing.Point(524, 0)
        Me.hdPurFree.Name = "hdPurFree"
        Me.hdPurFree.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.hdPurFree.Size = New System.Drawing.Size(84, 25)
        Me.hdPurFree.StylePriority.UseFont = False
        Me.hdPurFree.StylePriority.UseTextAlignment = False
        Me.hdPurFree.Text = "Pur.Free"
        Me.hdPurFree.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        '
        'hdPurRepQty
        '
        Me.hdPurRepQty.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.hdPurRepQty.Location = New System.Drawing.Point(608, 0)
        Me.hdPurRepQty.Name = "hdPurRepQty"
        Me.hdPurRepQty.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.hdPurRepQty.Size = New System.Drawing.Size(78, 25)
        Me.hdPurRepQty.StylePriority.UseFont = False
        Me.hdPurRepQty.StylePriority.UseTextAlignment = False
        Me.hdPurRepQty.Text = "PurRepQty"
        Me.hdPurRepQty.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        '
        'hdTotPur
        '
        Me.hdTotPur.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.hdTotPur.Location = New System.Drawing.Point(686, 0)
        Me.hdTotPur.Name = "hdTotPur"
        Me.hdTotPur.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.hdTotPur.Size = New System.Drawing.Size(80, 25)
        Me.hdTotPur.StylePriority.UseFont = False
        Me.hdTotPur.StylePriority.UseTextAlignment = False
        Me.hdTotPur.Text = "Tot.Pur"
        Me.hdTotPur.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        '
        'hdSalQty
        '
        Me.hdSalQty.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.hdSalQty.Location = New System.Drawing.Point(766, 0)
        Me.hdSalQty.Name = "hdSalQty"
        Me.hdSalQty.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.hdSalQty.Size = New System.Drawing.Size(84, 25)
        Me.hdSalQty.StylePriority.UseFont = False
        Me.hdSalQty.StylePriority.UseTextAlignment = False
        Me.hdSalQty.Text = "Sal.Qty"
        Me.hdSalQty.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        '
        'hdSalFree
        '
        Me.hdSalFree.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.hdSalFree.Location = New System.Drawing.Point(850, 0)
        Me.hdSalFree.Name = "hdSalFree"
        Me.hdSalFree.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.hdSalFree.Size = New System.Drawing.Size(88, 25)
        Me.hdSalFree.StylePriority.UseFont = False
        Me.hdSalFree.StylePriority.UseTextAlignment = False
        Me.hdSalFree.Text = "Sal.Free"
        Me.hdSalFree.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        '
        'hdSalRepQty
        '
        Me.hdSalRepQty.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.hdSalRepQty.Location = New System.Drawing.Point(938, 0)
        Me.hdSalRepQty.Name = "hdSalRepQty"
        Me.hdSalRepQty.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.hdSalRepQty.Size = New System.Drawing.Size(69, 25)
        Me.hdSalRepQty.StylePriority.UseFont = False
        Me.hdSalRepQty.StylePriority.UseTextAlignment = False
        Me.hdSalRepQty.Text = "SalRepQty"
        Me.hdSalRepQty.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        '
        'hdTotSalQty
        '
        Me.hdTotSalQty.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.hdTotSalQty.Location = New System.Drawing.Point(1007, 0)
        Me.hdTotSalQty.Name = "hdTotSalQty"
        Me.hdTotSalQty.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.hdTotSalQty.Size = New System.Drawing.Size(70, 25)
        Me.hdTotSalQty.StylePriority.UseFont = False
        Me.hdTotSalQty.StylePriority.UseTextAlignment = False
        Me.hdTotSalQty.Text = "TotSalQty"
        Me.hdTotSalQty.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        '
        'hdSalValue
        '
        Me.hdSalValue.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.hdSalValue.Location = New System.Drawing.Point(1077, 0)
        Me.hdSalValue.Name = "hdSalValue"
        Me.hdSalValue.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.hdSalValue.Size = New System.Drawing.Size(62, 25)
        Me.hdSalValue.StylePriority.UseFont = False
        Me.hdSalValue.StylePriority.UseTextAlignment = False
        Me.hdSalValue.Text = "Sal.Value"
        Me.hdSalValue.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        '
        'hdClsQty
        '
        Me.hdClsQty.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.hdClsQty.Location = New System.Drawing.Point(1139, 0)
        Me.hdClsQty.Name = "hdClsQty"
        Me.hdClsQty.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.hdClsQty.Size = New System.Drawing.Size(70, 25)
        Me.hdClsQty.StylePriority.UseFont = False
        Me.hdClsQty.StylePriority.UseTextAlignment = False
        Me.hdClsQty.Text = "CloseStk"
        Me.hdClsQty.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        '
        'hdClsValue
        '
        Me.hdClsValue.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.hdClsValue.Location = New System.Drawing.Point(1209, 0)
        Me.hdClsValue.Name = "hdClsValue"
        Me.hdClsValue.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.hdClsValue.Size = New System.Drawing.Size(82, 25)
        Me.hdClsValue.StylePriority.UseFont = False
        Me.hdClsValue.StylePriority.UseTextAlignment = False
        Me.hdClsValue.Text = "ClsStkVal"
        Me.hdClsValue.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        '
        'XrTableCell1
        '
        Me.XrTableCell1.Location = New System.Drawing.Point(1291, 0)
        Me.XrTableCell1.Name = "XrTableCell1"
        Me.XrTableCell1.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrTableCell1.Size = New System.Drawing.Size(67, 25)
        Me.XrTableCell1.StylePriority.UseTextAlignment = False
        Me.XrTableCell1.Text = "OrderQty"
        Me.XrTableCell1.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        '
        'PageFooter
        '
        Me.PageFooter.Height = 30
        Me.PageFooter.Name = "PageFooter"
        Me.PageFooter.Padding = New DevExpress.XtraPrinting.PaddingInfo(0, 0, 0, 0, 100.0!)
        Me.PageFooter.TextAlignment = DevExpress.XtraPrinting.TextAlignment.TopLeft
        '
        'ReportHeader
        '
        Me.ReportHeader.Controls.AddRange(New DevExpress.XtraReports.UI.XRControl() {Me.XrLabel2, Me.lblDivision, Me.lblReportOn, Me.lblBetweenDate, Me.lblDistributorDetail})
        Me.ReportHeader.Height = 145
        Me.ReportHeader.Name = "ReportHeader"
        '
        'XrLabel2
        '
        Me.XrLabel2.BackColor = System.Drawing.Color.Transparent
        Me.XrLabel2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.25!, System.Drawing.FontStyle.Bold)
        Me.XrLabel2.ForeColor = System.Drawing.Color.Black
        Me.XrLabel2.Location = New System.Drawing.Point(258, 117)
        Me.XrLabel2.Name = "XrLabel2"
        Me.XrLabel2.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel2.Size = New System.Drawing.Size(267, 25)
        Me.XrLabel2.StylePriority.UseBackColor = False
        Me.XrLabel2.StylePriority.UseFont = False
        Me.XrLabel2.StylePriority.UseForeColor = False
        Me.XrLabel2.Text = "Stock And Sales Statement For The Month -"
        Me.XrLabel2.TextAlignment = DevExpress.XtraPrinting.TextAlignment.TopLeft
        '
        'lblDivision
        '
        Me.lblDivision.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.25!, System.Drawing.FontStyle.Bold)
        Me.lblDivision.Location = New System.Drawing.Point(43, 117)
        Me.lblDivision.Name = "lblDivision"
        Me.lblDivision.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.lblDivision.Size = New System.Drawing.Size(208, 23)
        Me.lblDivision.StylePriority.UseFont = False
        Me.lblDivision.Text = "lblDivision"
        '
        'lblReportOn
        '
        Me.lblReportOn.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.25!, System.Drawing.FontStyle.Bold)
        Me.lblReportOn.Location = New System.Drawing.Point(1025, 117)
        Me.lblReportOn.Name = "lblReportOn"
        Me.lblReportOn.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.lblReportOn.Size = New System.Drawing.Size(283, 25)
        Me.lblReportOn.StylePriority.UseFont = False
        Me.lblReportOn.Text = "lblReportOn"
        '
        'lblBetweenDate
        '
        Me.lblBetweenDate.BackColor = System.Drawing.Color.DarkBlue
        Me.lblBetweenDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.25!, System.Drawing.FontStyle.Bold)
        Me.lblBetweenDate.ForeColor = System.Drawing.Color.White
        Me.lblBetweenDate.Location = New System.Drawing.Point(525, 117)
        Me.lblBetweenDate.Name = "lblBetweenDate"
        Me.lblBetweenDate.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.lblBetweenDate.Size = New System.Drawing.Size(67, 20)
        Me.lblBetweenDate.StylePriority.UseBackColor = False
        Me.lblBetweenDate.StylePriority.UseFont = False
        Me.lblBetweenDate.StylePriority.UseForeColor = False
        Me.lblBetweenDate.StylePriority.UseTextAlignment = False
        Me.lblBetweenDate.Text = "Jan 1990"
        Me.lblBetweenDate.TextAlignment = DevExpress.XtraPrinting.TextAlignment.TopCenter
        '
        'lblDistributorDetail
        '
        Me.lblDistributorDetail.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblDistributorDetail.Location = New System.Drawing.Point(8, 17)
        Me.lblDistributorDetail.Multiline = True
        Me.lblDistributorDetail.Name = "lblDistributorDetail"
        Me.lblDistributorDetail.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.lblDistributorDetail.Size = New System.Drawing.Size(308, 67)
        Me.lblDistributorDetail.Text = " "
        Me.lblDistributorDetail.TextAlignment = DevExpress.XtraPrinting.TextAlignment.TopLeft
        '
        'DetailReport
        '
        Me.DetailReport.Bands.AddRange(New DevExpress.XtraReports.UI.Band() {Me.Detail1})
        Me.DetailReport.Name = "DetailReport"
        '
        'Detail1
        '
        Me.Detail1.Borders = DevExpress.XtraPrinting.BorderSide.Left Or DevExpress.XtraPrinting.BorderSide.Top
        Me.Detail1.Controls.AddRange(New DevExpress.XtraReports.UI.XRControl() {Me.XrLabel4})
        Me.Detail1.Height = 54
        Me.Detail1.Name = "Detail1"
        Me.Detail1.StylePriority.UseBorders = False
        '
        'XrLabel4
        '
        Me.XrLabel4.Font = New System.Drawing.Font("Tahoma", 14.0!, System.Drawing.FontStyle.Bold)
        Me.XrLabel4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.XrLabel4.Location = New System.Drawing.Point(175, 8)
        Me.XrLabel4.Name = "XrLabel4"
        Me.XrLabel4.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel4.Size = New System.Drawing.Size(183, 33)
        Me.XrLabel4.StylePriority.UseForeColor = False
        Me.XrLabel4.Text = "No Record Found"
        Me.XrLabel4.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleLeft
        '
        'ReportFooter
        '
        Me.ReportFooter.Controls.AddRange(New DevExpress.XtraReports.UI.XRControl() {Me.lblEnd})
        Me.ReportFooter.Name = "ReportFooter"
        '
        'lblEnd
        '
        Me.lblEnd.Font = New System.Drawing.Font("Times New Roman", 12.75!, System.Drawing.FontStyle.Bold)
        Me.lblEnd.ForeColor = System.Drawing.Color.Black
        Me.lblEnd.Location = New System.Drawing.Point(392, 50)
        Me.lblEnd.Name = "lblEnd"
        Me.lblEnd.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.lblEnd.Size = New System.Drawing.Size(133, 25)
        Me.lblEnd.StylePriority.UseFont = False
        Me.lblEnd.StylePriority.UseForeColor = False
        Me.lblEnd.Text = "End Of Report"
        '
        'GroupFooter1
        '
        Me.GroupFooter1.Controls.AddRange(New DevExpress.XtraReports.UI.XRControl() {Me.XrLabel1, Me.XrTable3})
        Me.GroupFooter1.Height = 34
        Me.GroupFooter1.Name = "GroupFooter1"
        '
        'XrLabel1
        '
        Me.XrLabel1.Borders = DevExpress.XtraPrinting.BorderSide.All
        Me.XrLabel1.Location = New System.Drawing.Point(0, 0)
        Me.XrLabel1.Name = "XrLabel1"
        Me.XrLabel1.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel1.Size = New System.Drawing.Size(300, 25)
        Me.XrLabel1.StylePriority.UseBorders = False
        Me.XrLabel1.StylePriority.UseTextAlignment = False
        Me.XrLabel1.Text = "GrandTotal"
        Me.XrLabel1.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleLeft
        '
        'XrTable3
        '
        Me.XrTable3.Borders = DevExpress.XtraPrinting.BorderSide.All
        Me.XrTable3.Location = New System.Drawing.Point(300, 0)
        Me.XrTable3.Name = "XrTable3"
        Me.XrTable3.Rows.AddRange(New DevExpress.XtraReports.UI.XRTableRow() {Me.XrTableRow3})
        Me.XrTable3.Size = New System.Drawing.Size(992, 25)
        Me.XrTable3.StylePriority.UseBorders = False
        '
        'XrTableRow3
        '
        Me.XrTableRow3.Cells.AddRange(New DevExpress.XtraReports.UI.XRTableCell() {Me.OpeStkVal, Me.PurVal, Me.SaleVal, Me.CloStkVal})
        Me.XrTableRow3.Name = "XrTableRow3"
        Me.XrTableRow3.Size = New System.Drawing.Size(992, 25)
        '
        'OpeStkVal
        '
        Me.OpeStkVal.Location = New System.Drawing.Point(0, 0)
        Me.OpeStkVal.Name = "OpeStkVal"
        Me.OpeStkVal.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.OpeStkVal.Size = New System.Drawing.Size(67, 25)
        Me.OpeStkVal.StylePriority.UseTextAlignment = False
        Me.OpeStkVal.Text = "OpeStkVal"
        Me.OpeStkVal.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'PurVal
        '
        Me.PurVal.Location = New System.Drawing.Point(67, 0)
        Me.PurVal.Name = "PurVal"
        Me.PurVal.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.PurVal.Size = New System.Drawing.Size(157, 25)
        Me.PurVal.StylePriority.UseTextAlignment = False
        Me.PurVal.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'SaleVal
        '
        Me.SaleVal.Location = New System.Drawing.Point(224, 0)
        Me.SaleVal.Name = "SaleVal"
        Me.SaleVal.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.SaleVal.Size = New System.Drawing.Size(615, 25)
        Me.SaleVal.StylePriority.UseTextAlignment = False
        Me.SaleVal.Text = "SaleVal"
        Me.SaleVal.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'CloStkVal
        '
        Me.CloStkVal.Location = New System.Drawing.Point(839, 0)
        Me.CloStkVal.Name = "CloStkVal"
        Me.CloStkVal.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.CloStkVal.Size = New System.Drawing.Size(153, 25)
        Me.CloStkVal.StylePriority.UseTextAlignment = False
        Me.CloStkVal.Text = "CloStkVal"
        Me.CloStkVal.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'RExecutiveReport
        '
        Me.Bands.AddRange(New DevExpress.XtraReports.UI.Band() {Me.Detail, Me.PageHeader, Me.PageFooter, Me.ReportHeader, Me.DetailReport, Me.ReportFooter, Me.GroupFooter1})
        Me.Margins = New System.Drawing.Printing.Margins(100, 33, 100, 100)
        Me.PageWidth = 1500
        Me.PaperKind = System.Drawing.Printing.PaperKind.Standard15x11
        Me.Version = "8.2"
        CType(Me.XrTable2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.XrTable1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.XrTable3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub
    Friend WithEvents Detail As DevExpress.XtraReports.UI.DetailBand
    Friend WithEvents PageHeader As DevExpress.XtraReports.UI.PageHeaderBand
    Friend WithEvents PageFooter As DevExpress.XtraReports.UI.PageFooterBand
    Friend WithEvents ReportHeader As DevExpress.XtraReports.UI.ReportHeaderBand
    Friend WithEvents lblBetweenDate As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents XrTable1 As DevExpress.XtraReports.UI.XRTable
    Friend WithEvents XrTableRow1 As DevExpress.XtraReports.UI.XRTableRow
    Friend WithEvents hdPName As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents hdPack As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents hdOptStk As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents hdOptStkVal As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents hdPurQty As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents hdPurVal As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents hdPurFree As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents hdPurRepQty As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents hdTotPur As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents hdSalQty As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents hdSalFree As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents hdSalRepQty As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents hdTotSalQty As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents hdSalValue As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents hdClsQty As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents hdClsValue As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents XrTable2 As DevExpress.XtraReports.UI.XRTable
    Friend WithEvents XrTableRow2 As DevExpress.XtraReports.UI.XRTableRow
    Friend WithEvents cellPName As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents cellPack As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents cellOptStk As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents cellOptStkVal As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents cellPurQty As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents cellPurVal As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents cellPurFree As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents cellPurRepQty As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents CellTotPur As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents cellsalQty As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents cellsalFree As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents CellSalRepQty As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents cellTotSalQty As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents cellSalVal As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents cellClsQty As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents cellClsVal As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents DetailReport As DevExpress.XtraReports.UI.DetailReportBand
    Friend WithEvents Detail1 As DevExpress.XtraReports.UI.DetailBand
    Friend WithEvents XrLabel4 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents lblDistributorDetail As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents ReportFooter As DevExpress.XtraReports.UI.ReportFooterBand
    Friend WithEvents lblEnd As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents lblReportOn As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents lblDivision As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents GroupFooter1 As DevExpress.XtraReports.UI.GroupFooterBand
    Friend WithEvents XrTable3 As DevExpress.XtraReports.UI.XRTable
    Friend WithEvents XrTableRow3 As DevExpress.XtraReports.UI.XRTableRow
    Friend WithEvents OpeStkVal As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents PurVal As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents SaleVal As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents CloStkVal As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents XrLabel1 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents cellOQty As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents XrTableCell1 As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents XrLabel2 As DevExpress.XtraReports.UI.XRLabel

End Class
