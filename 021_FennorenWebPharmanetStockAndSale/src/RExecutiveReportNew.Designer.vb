<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RExecutiveReportNew
    Inherits DevExpress.XtraReports.UI.XtraReport

    'XtraReport overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Designer
    'It can be modified using the Designer.  Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim XrSummary1 As DevExpress.XtraReports.UI.XRSummary = New DevExpress.XtraReports.UI.XRSummary()
        Dim XrSummary2 As DevExpress.XtraReports.UI.XRSummary = New DevExpress.XtraReports.UI.XRSummary()
        Dim XrSummary3 As DevExpress.XtraReports.UI.XRSummary = New DevExpress.XtraReports.UI.XRSummary()
        Me.Detail = New DevExpress.XtraReports.UI.DetailBand()
        Me.XrTable2 = New DevExpress.XtraReports.UI.XRTable()
        Me.XrTableRow2 = New DevExpress.XtraReports.UI.XRTableRow()
        Me.cellPName = New DevExpress.XtraReports.UI.XRTableCell()
        Me.cellPack = New DevExpress.XtraReports.UI.XRTableCell()
        Me.cellOptStk = New DevExpress.XtraReports.UI.XRTableCell()
        Me.cellPurQty = New DevExpress.XtraReports.UI.XRTableCell()
        Me.cellPMSaleQty = New DevExpress.XtraReports.UI.XRTableCell()
        Me.cellsalQty = New DevExpress.XtraReports.UI.XRTableCell()
        Me.cellAdj = New DevExpress.XtraReports.UI.XRTableCell()
        Me.cellClsStk = New DevExpress.XtraReports.UI.XRTableCell()
        Me.cellSalVal = New DevExpress.XtraReports.UI.XRTableCell()
        Me.cellStkVal = New DevExpress.XtraReports.UI.XRTableCell()
        Me.CellOQty = New DevExpress.XtraReports.UI.XRTableCell()
        Me.ReportHeader = New DevExpress.XtraReports.UI.ReportHeaderBand()
        Me.XrSubreport1 = New DevExpress.XtraReports.UI.XRSubreport()
        Me.ReSupplierPendings1 = New Fennoren.Web.PharmanetStockAndSale.RESupplierPendings()
        Me.lblAddress = New DevExpress.XtraReports.UI.XRLabel()
        Me.lblReportedDate = New DevExpress.XtraReports.UI.XRLabel()
        Me.lblDivName = New DevExpress.XtraReports.UI.XRLabel()
        Me.lblReportTitle = New DevExpress.XtraReports.UI.XRLabel()
        Me.lblBetweenDate = New DevExpress.XtraReports.UI.XRLabel()
        Me.lblDistName = New DevExpress.XtraReports.UI.XRLabel()
        Me.GroupFooter1 = New DevExpress.XtraReports.UI.GroupFooterBand()
        Me.XrLabel1 = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrTable3 = New DevExpress.XtraReports.UI.XRTable()
        Me.XrTableRow3 = New DevExpress.XtraReports.UI.XRTableRow()
        Me.XrTableCell1 = New DevExpress.XtraReports.UI.XRTableCell()
        Me.SaleVal = New DevExpress.XtraReports.UI.XRTableCell()
        Me.CloStkVal = New DevExpress.XtraReports.UI.XRTableCell()
        Me.XrTableCell2 = New DevExpress.XtraReports.UI.XRTableCell()
        Me.lblOpenStockValue = New DevExpress.XtraReports.UI.XRLabel()
        Me.lblPrevMonthSaleQtyValue = New DevExpress.XtraReports.UI.XRLabel()
        Me.lblColonOSV = New DevExpress.XtraReports.UI.XRLabel()
        Me.lblPMSQV = New DevExpress.XtraReports.UI.XRLabel()
        Me.cellTOpnStkValue = New DevExpress.XtraReports.UI.XRLabel()
        Me.ReportFooter = New DevExpress.XtraReports.UI.ReportFooterBand()
        Me.lblColonPV = New DevExpress.XtraReports.UI.XRLabel()
        Me.lblPurValue = New DevExpress.XtraReports.UI.XRLabel()
        Me.cellTPurValue = New DevExpress.XtraReports.UI.XRLabel()
        Me.cellTPMSalQtyValue = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabel4 = New DevExpress.XtraReports.UI.XRLabel()
        Me.hdOrderQty = New DevExpress.XtraReports.UI.XRTableCell()
        Me.hdStkVal = New DevExpress.XtraReports.UI.XRTableCell()
        Me.hdSalValue = New DevExpress.XtraReports.UI.XRTableCell()
        Me.hdClsStk = New DevExpress.XtraReports.UI.XRTableCell()
        Me.hdAdj = New DevExpress.XtraReports.UI.XRTableCell()
        Me.hdSalQty = New DevExpress.XtraReports.UI.XRTableCell()
        Me.hdPMSaleQty = New DevExpress.XtraReports.UI.XRTableCell()
        Me.hdPurQty = New DevExpress.XtraReports.UI.XRTableCell()
        Me.hdOptStk = New DevExpress.XtraReports.UI.XRTableCell()
        Me.hdPack = New DevExpress.XtraReports.UI.XRTableCell()
        Me.hdPName = New DevExpress.XtraReports.UI.XRTableCell()
        Me.XrTableRow1 = New DevExpress.XtraReports.UI.XRTableRow()
        Me.XrTable1 = New DevExpress.XtraReports.UI.XRTable()
        Me.PageHeader = New DevExpress.XtraReports.UI.PageHeaderBand()
        Me.DetailReport = New DevExpress.XtraReports.UI.DetailReportBand()
        Me.Detail1 = New DevExpress.XtraReports.UI.DetailBand()
        Me.lblDuplicateCopy = New DevExpress.XtraReports.UI.XRLabel()
        CType(Me.XrTable2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ReSupplierPendings1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.XrTable3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.XrTable1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'Detail
        '
        Me.Detail.Controls.AddRange(New DevExpress.XtraReports.UI.XRControl() {Me.XrTable2})
        Me.Detail.Height = 25
        Me.Detail.Name = "Detail"
        Me.Detail.Padding = New DevExpress.XtraPrinting.PaddingInfo(0, 0, 0, 0, 100.0!)
        Me.Detail.TextAlignment = DevExpress.XtraPrinting.TextAlignment.TopCenter
        '
        'XrTable2
        '
        Me.XrTable2.BorderColor = System.Drawing.Color.Black
        Me.XrTable2.Borders = DevExpress.XtraPrinting.BorderSide.Left Or DevExpress.XtraPrinting.BorderSide.Right Or DevExpress.XtraPrinting.BorderSide.Bottom
        Me.XrTable2.Location = New System.Drawing.Point(0, 0)
        Me.XrTable2.Name = "XrTable2"
        Me.XrTable2.Rows.AddRange(New DevExpress.XtraReports.UI.XRTableRow() {Me.XrTableRow2})
        Me.XrTable2.Size = New System.Drawing.Size(833, 25)
        Me.XrTable2.StylePriority.UseBorderColor = False
        Me.XrTable2.StylePriority.UseBorders = False
        '
        'XrTableRow2
        '
        Me.XrTableRow2.Cells.AddRange(New DevExpress.XtraReports.UI.XRTableCell() {Me.cellPName, Me.cellPack, Me.cellOptStk, Me.cellPurQty, Me.cellPMSaleQty, Me.cellsalQty, Me.cellAdj, Me.cellClsStk, Me.cellSalVal, Me.cellStkVal, Me.CellOQty})
        Me.XrTableRow2.Name = "XrTableRow2"
        Me.XrTableRow2.Size = New System.Drawing.Size(833, 25)
        '
        'cellPName
        '
        Me.cellPName.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.cellPName.Location = New System.Drawing.Point(0, 0)
        Me.cellPName.Name = "cellPName"
        Me.cellPName.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.cellPName.Size = New System.Drawing.Size(150, 25)
        Me.cellPName.StylePriority.UseFont = False
        Me.cellPName.StylePriority.UseTextAlignment = False
        Me.cellPName.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleLeft
        '
        'cellPack
        '
        Me.cellPack.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.cellPack.Location = New System.Drawing.Point(150, 0)
        Me.cellPack.Name = "cellPack"
        Me.cellPack.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.cellPack.Size = New System.Drawing.Size(47, 25)
        Me.cellPack.StylePriority.UseFont = False
        Me.cellPack.StylePriority.UseTextAlignment = False
        Me.cellPack.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        '
        'cellOptStk
        '
        Me.cellOptStk.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.cellOptStk.Location = New System.Drawing.Point(197, 0)
        Me.cellOptStk.Name = "cellOptStk"
        Me.cellOptStk.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.cellOptStk.Size = New System.Drawing.Size(68, 25)
        Me.cellOptStk.StylePriority.UseFont = False
        Me.cellOptStk.StylePriority.UseTextAlignment = False
        Me.cellOptStk.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        '
        'cellPurQty
        '
        Me.cellPurQty.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.cellPurQty.Location = New System.Drawing.Point(265, 0)
        Me.cellPurQty.Name = "cellPurQty"
        Me.cellPurQty.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.cellPurQty.Size = New System.Drawing.Size(68, 25)
        Me.cellPurQty.StylePriority.UseFont = False
        Me.cellPurQty.StylePriority.UseTextAlignment = False
        Me.cellPurQty.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        '
        'cellPMSaleQty
        '
        Me.cellPMSaleQty.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.cellPMSaleQty.Location = New System.Drawing.Point(333, 0)
        Me.cellPMSaleQty.Name = "cellPMSaleQty"
        Me.cellPMSaleQty.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.cellPMSaleQty.Size = New System.Drawing.Size(68, 25)
        Me.cellPMSaleQty.StylePriority.UseFont = False
        Me.cellPMSaleQty.StylePriority.UseTextAlignment = False
        Me.cellPMSaleQty.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        '
        'cellsalQty
        '
        Me.cellsalQty.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.cellsalQty.Location = New System.Drawing.Point(401, 0)
        Me.cellsalQty.Name = "cellsalQty"
        Me.cellsalQty.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.cellsalQty.Size = New System.Drawing.Size(68, 25)
        Me.cellsalQty.StylePriority.UseFont = False
        Me.cellsalQty.StylePriority.UseTextAlignment = False
        Me.cellsalQty.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        '
        'cellAdj
        '
        Me.cellAdj.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.cellAdj.Location = New System.Drawing.Point(469, 0)
        Me.cellAdj.Name = "cellAdj"
        Me.cellAdj.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.cellAdj.Size = New System.Drawing.Size(52, 25)
        Me.cellAdj.StylePriority.UseFont = False
        Me.cellAdj.StylePriority.UseTextAlignment = False
        Me.cellAdj.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        '
        'cellClsStk
        '
        Me.cellClsStk.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.cellClsStk.Location = New System.Drawing.Point(521, 0)
        Me.cellClsStk.Name = "cellClsStk"
        Me.cellClsStk.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.cellClsStk.Size = New System.Drawing.Size(68, 25)
        Me.cellClsStk.StylePriority.UseFont = False
        Me.cellClsStk.StylePriority.UseTextAlignment = False
        Me.cellClsStk.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        '
        'cellSalVal
        '
        Me.cellSalVal.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.cellSalVal.Location = New System.Drawing.Point(589, 0)
        Me.cellSalVal.Name = "cellSalVal"
        Me.cellSalVal.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.cellSalVal.Size = New System.Drawing.Size(83, 25)
        Me.cellSalVal.StylePriority.UseFont = False
        Me.cellSalVal.StylePriority.UseTextAlignment = False
        Me.cellSalVal.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        '
        'cellStkVal
        '
        Me.cellStkVal.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.cellStkVal.Location = New System.Drawing.Point(672, 0)
        Me.cellStkVal.Name = "cellStkVal"
        Me.cellStkVal.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.cellStkVal.Size = New System.Drawing.Size(83, 25)
        Me.cellStkVal.StylePriority.UseFont = False
        Me.cellStkVal.StylePriority.UseTextAlignment = False
        Me.cellStkVal.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        '
        'CellOQty
        '
        Me.CellOQty.Location = New System.Drawing.Point(755, 0)
        Me.CellOQty.Name = "CellOQty"
        Me.CellOQty.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.CellOQty.Size = New System.Drawing.Size(78, 25)
        Me.CellOQty.StylePriority.UseTextAlignment = False
        Me.CellOQty.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        '
        'ReportHeader
        '
        Me.ReportHeader.Controls.AddRange(New DevExpress.XtraReports.UI.XRControl() {Me.lblDuplicateCopy, Me.XrSubreport1, Me.lblAddress, Me.lblReportedDate, Me.lblDivName, Me.lblReportTitle, Me.lblBetweenDate, Me.lblDistName})
        Me.ReportHeader.Font = New System.Drawing.Font("Times New Roman", 9.75!)
        Me.ReportHeader.Height = 162
        Me.ReportHeader.Name = "ReportHeader"
        '
        'XrSubreport1
        '
        Me.XrSubreport1.Location = New System.Drawing.Point(0, 0)
        Me.XrSubreport1.Name = "XrSubreport1"
        Me.XrSubreport1.ReportSource = Me.ReSupplierPendings1
        Me.XrSubreport1.Size = New System.Drawing.Size(800, 25)
        '
        'lblAddress
        '
        Me.lblAddress.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAddress.Location = New System.Drawing.Point(217, 79)
        Me.lblAddress.Multiline = True
        Me.lblAddress.Name = "lblAddress"
        Me.lblAddress.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.lblAddress.Size = New System.Drawing.Size(367, 20)
        Me.lblAddress.StylePriority.UseFont = False
        Me.lblAddress.StylePriority.UseTextAlignment = False
        Me.lblAddress.Text = " "
        Me.lblAddress.TextAlignment = DevExpress.XtraPrinting.TextAlignment.TopCenter
        '
        'lblReportedDate
        '
        Me.lblReportedDate.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblReportedDate.Location = New System.Drawing.Point(217, 142)
        Me.lblReportedDate.Multiline = True
        Me.lblReportedDate.Name = "lblReportedDate"
        Me.lblReportedDate.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.lblReportedDate.Size = New System.Drawing.Size(367, 20)
        Me.lblReportedDate.StylePriority.UseFont = False
        Me.lblReportedDate.StylePriority.UseTextAlignment = False
        Me.lblReportedDate.Text = " "
        Me.lblReportedDate.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'lblDivName
        '
        Me.lblDivName.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDivName.Location = New System.Drawing.Point(217, 122)
        Me.lblDivName.Multiline = True
        Me.lblDivName.Name = "lblDivName"
        Me.lblDivName.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.lblDivName.Size = New System.Drawing.Size(367, 20)
        Me.lblDivName.StylePriority.UseFont = False
        Me.lblDivName.StylePriority.UseTextAlignment = False
        Me.lblDivName.Text = " "
        Me.lblDivName.TextAlignment = DevExpress.XtraPrinting.TextAlignment.TopCenter
        '
        'lblReportTitle
        '
        Me.lblReportTitle.BackColor = System.Drawing.Color.Transparent
        Me.lblReportTitle.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblReportTitle.ForeColor = System.Drawing.Color.Black
        Me.lblReportTitle.Location = New System.Drawing.Point(217, 100)
        Me.lblReportTitle.Name = "lblReportTitle"
        Me.lblReportTitle.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.lblReportTitle.Size = New System.Drawing.Size(342, 20)
        Me.lblReportTitle.StylePriority.UseBackColor = False
        Me.lblReportTitle.StylePriority.UseFont = False
        Me.lblReportTitle.StylePriority.UseForeColor = False
        Me.lblReportTitle.StylePriority.UseTextAlignment = False
        Me.lblReportTitle.TextAlignment = DevExpress.XtraPrinting.TextAlignment.TopCenter
        '
        'lblBetweenDate
        '
        Me.lblBetweenDate.BackColor = System.Drawing.Color.Gray
        Me.lblBetweenDate.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBetweenDate.ForeColor = System.Drawing.Color.White
        Me.lblBetweenDate.Location = New System.Drawing.Point(559, 100)
        Me.lblBetweenDate.Name = "lblBetweenDate"
        Me.lblBetweenDate.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.lblBetweenDate.Size = New System.Drawing.Size(67, 17)
        Me.lblBetweenDate.StylePriority.UseBackColor = False
        Me.lblBetweenDate.StylePriority.UseFont = False
        Me.lblBetweenDate.StylePriority.UseForeColor = False
        Me.lblBetweenDate.StylePriority.UseTextAlignment = False
        Me.lblBetweenDate.Text = "Jan 1990"
        Me.lblBetweenDate.TextAlignment = DevExpress.XtraPrinting.TextAlignment.TopRight
        '
        'lblDistName
        '
        Me.lblDistName.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDistName.Location = New System.Drawing.Point(217, 58)
        Me.lblDistName.Multiline = True
        Me.lblDistName.Name = "lblDistName"
        Me.lblDistName.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.lblDistName.Size = New System.Drawing.Size(408, 20)
        Me.lblDistName.StylePriority.UseFont = False
        Me.lblDistName.StylePriority.UseTextAlignment = False
        Me.lblDistName.Text = " "
        Me.lblDistName.TextAlignment = DevExpress.XtraPrinting.TextAlignment.TopCenter
        '
        'GroupFooter1
        '
        Me.GroupFooter1.Controls.AddRange(New DevExpress.XtraReports.UI.XRControl() {Me.XrLabel1, Me.XrTable3})
        Me.GroupFooter1.Height = 25
        Me.GroupFooter1.Name = "GroupFooter1"
        '
        'XrLabel1
        '
        Me.XrLabel1.Borders = DevExpress.XtraPrinting.BorderSide.Left Or DevExpress.XtraPrinting.BorderSide.Right Or DevExpress.XtraPrinting.BorderSide.Bottom
        Me.XrLabel1.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.XrLabel1.Location = New System.Drawing.Point(0, 0)
        Me.XrLabel1.Name = "XrLabel1"
        Me.XrLabel1.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel1.Size = New System.Drawing.Size(150, 25)
        Me.XrLabel1.StylePriority.UseBorders = False
        Me.XrLabel1.StylePriority.UseFont = False
        Me.XrLabel1.StylePriority.UseTextAlignment = False
        Me.XrLabel1.Text = "GrandTotal"
        Me.XrLabel1.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleLeft
        '
        'XrTable3
        '
        Me.XrTable3.Borders = CType(((DevExpress.XtraPrinting.BorderSide.Top Or DevExpress.XtraPrinting.BorderSide.Bottom) _
                    Or DevExpress.XtraPrinting.BorderSide.Left), DevExpress.XtraPrinting.BorderSide)
        Me.XrTable3.Location = New System.Drawing.Point(150, 0)
        Me.XrTable3.Name = "XrTable3"
        Me.XrTable3.Rows.AddRange(New DevExpress.XtraReports.UI.XRTableRow() {Me.XrTableRow3})
        Me.XrTable3.Size = New System.Drawing.Size(683, 25)
        Me.XrTable3.StylePriority.UseBorders = False
        '
        'XrTableRow3
        '
        Me.XrTableRow3.Cells.AddRange(New DevExpress.XtraReports.UI.XRTableCell() {Me.XrTableCell1, Me.SaleVal, Me.CloStkVal, Me.XrTableCell2})
        Me.XrTableRow3.Name = "XrTableRow3"
        Me.XrTableRow3.Size = New System.Drawing.Size(683, 25)
        '
        'XrTableCell1
        '
        Me.XrTableCell1.Borders = DevExpress.XtraPrinting.BorderSide.Top Or DevExpress.XtraPrinting.BorderSide.Bottom Or DevExpress.XtraPrinting.BorderSide.Left
        Me.XrTableCell1.Location = New System.Drawing.Point(0, 0)
        Me.XrTableCell1.Name = "XrTableCell1"
        Me.XrTableCell1.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrTableCell1.Size = New System.Drawing.Size(439, 25)
        Me.XrTableCell1.StylePriority.UseBorders = False
        '
        'SaleVal
        '
        Me.SaleVal.Borders = DevExpress.XtraPrinting.BorderSide.Top Or DevExpress.XtraPrinting.BorderSide.Bottom Or DevExpress.XtraPrinting.BorderSide.Left
        Me.SaleVal.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SaleVal.Location = New System.Drawing.Point(439, 0)
        Me.SaleVal.Name = "SaleVal"
        Me.SaleVal.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.SaleVal.Size = New System.Drawing.Size(83, 25)
        Me.SaleVal.StylePriority.UseBorders = False
        Me.SaleVal.StylePriority.UseFont = False
        Me.SaleVal.StylePriority.UseTextAlignment = False
        Me.SaleVal.Text = "SaleVal"
        Me.SaleVal.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        '
        'CloStkVal
        '
        Me.CloStkVal.Borders = DevExpress.XtraPrinting.BorderSide.Top Or DevExpress.XtraPrinting.BorderSide.Bottom Or DevExpress.XtraPrinting.BorderSide.Left
        Me.CloStkVal.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CloStkVal.Location = New System.Drawing.Point(522, 0)
        Me.CloStkVal.Name = "CloStkVal"
        Me.CloStkVal.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.CloStkVal.Size = New System.Drawing.Size(83, 25)
        Me.CloStkVal.StylePriority.UseBorders = False
        Me.CloStkVal.StylePriority.UseFont = False
        Me.CloStkVal.StylePriority.UseTextAlignment = False
        Me.CloStkVal.Text = "CloStkVal"
        Me.CloStkVal.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        '
        'XrTableCell2
        '
        Me.XrTableCell2.Borders = DevExpress.XtraPrinting.BorderSide.Top Or DevExpress.XtraPrinting.BorderSide.Bottom Or DevExpress.XtraPrinting.BorderSide.Left
        Me.XrTableCell2.Location = New System.Drawing.Point(605, 0)
        Me.XrTableCell2.Name = "XrTableCell2"
        Me.XrTableCell2.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrTableCell2.Size = New System.Drawing.Size(78, 25)
        Me.XrTableCell2.StylePriority.UseBorders = False
        '
        'lblOpenStockValue
        '
        Me.lblOpenStockValue.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOpenStockValue.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblOpenStockValue.Location = New System.Drawing.Point(25, 17)
        Me.lblOpenStockValue.Name = "lblOpenStockValue"
        Me.lblOpenStockValue.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.lblOpenStockValue.Size = New System.Drawing.Size(175, 20)
        Me.lblOpenStockValue.StylePriority.UseFont = False
        Me.lblOpenStockValue.StylePriority.UseForeColor = False
        Me.lblOpenStockValue.Text = "OpenStockValue"
        Me.lblOpenStockValue.Visible = False
        '
        'lblPrevMonthSaleQtyValue
        '
        Me.lblPrevMonthSaleQtyValue.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPrevMonthSaleQtyValue.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPrevMonthSaleQtyValue.Location = New System.Drawing.Point(25, 42)
        Me.lblPrevMonthSaleQtyValue.Name = "lblPrevMonthSaleQtyValue"
        Me.lblPrevMonthSaleQtyValue.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.lblPrevMonthSaleQtyValue.Size = New System.Drawing.Size(175, 20)
        Me.lblPrevMonthSaleQtyValue.StylePriority.UseFont = False
        Me.lblPrevMonthSaleQtyValue.StylePriority.UseForeColor = False
        Me.lblPrevMonthSaleQtyValue.Text = "PrevMonthSaleQtyValue"
        '
        'lblColonOSV
        '
        Me.lblColonOSV.Font = New System.Drawing.Font("Times New Roman", 12.75!, System.Drawing.FontStyle.Bold)
        Me.lblColonOSV.ForeColor = System.Drawing.Color.Black
        Me.lblColonOSV.Location = New System.Drawing.Point(200, 17)
        Me.lblColonOSV.Name = "lblColonOSV"
        Me.lblColonOSV.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.lblColonOSV.Size = New System.Drawing.Size(10, 20)
        Me.lblColonOSV.StylePriority.UseFont = False
        Me.lblColonOSV.StylePriority.UseForeColor = False
        Me.lblColonOSV.Text = ":"
        Me.lblColonOSV.Visible = False
        '
        'lblPMSQV
        '
        Me.lblPMSQV.Font = New System.Drawing.Font("Times New Roman", 12.75!, System.Drawing.FontStyle.Bold)
        Me.lblPMSQV.ForeColor = System.Drawing.Color.Black
        Me.lblPMSQV.Location = New System.Drawing.Point(200, 42)
        Me.lblPMSQV.Name = "lblPMSQV"
        Me.lblPMSQV.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.lblPMSQV.Size = New System.Drawing.Size(10, 20)
        Me.lblPMSQV.StylePriority.UseFont = False
        Me.lblPMSQV.StylePriority.UseForeColor = False
        Me.lblPMSQV.Text = ":"
        '
        'cellTOpnStkValue
        '
        Me.cellTOpnStkValue.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cellTOpnStkValue.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cellTOpnStkValue.Location = New System.Drawing.Point(217, 17)
        Me.cellTOpnStkValue.Name = "cellTOpnStkValue"
        Me.cellTOpnStkValue.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.cellTOpnStkValue.Size = New System.Drawing.Size(216, 17)
        Me.cellTOpnStkValue.StylePriority.UseFont = False
        Me.cellTOpnStkValue.StylePriority.UseForeColor = False
        Me.cellTOpnStkValue.StylePriority.UseTextAlignment = False
        XrSummary1.FormatString = "2{0}"
        Me.cellTOpnStkValue.Summary = XrSummary1
        Me.cellTOpnStkValue.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleLeft
        Me.cellTOpnStkValue.Visible = False
        '
        'ReportFooter
        '
        Me.ReportFooter.Controls.AddRange(New DevExpress.XtraReports.UI.XRControl() {Me.lblColonPV, Me.lblPurValue, Me.cellTPurValue, Me.cellTPMSalQtyValue, Me.cellTOpnStkValue, Me.lblPMSQV, Me.lblColonOSV, Me.lblPrevMonthSaleQtyValue, Me.lblOpenStockValue})
        Me.ReportFooter.Height = 171
        Me.ReportFooter.Name = "ReportFooter"
        '
        'lblColonPV
        '
        Me.lblColonPV.Font = New System.Drawing.Font("Times New Roman", 12.75!, System.Drawing.FontStyle.Bold)
        Me.lblColonPV.ForeColor = System.Drawing.Color.Black
        Me.lblColonPV.Location = New System.Drawing.Point(200, 67)
        Me.lblColonPV.Name = "lblColonPV"
        Me.lblColonPV.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.lblColonPV.Size = New System.Drawing.Size(10, 20)
        Me.lblColonPV.StylePriority.UseFont = False
        Me.lblColonPV.StylePriority.UseForeColor = False
        Me.lblColonPV.Text = ":"
        Me.lblColonPV.Visible = False
        '
        'lblPurValue
        '
        Me.lblPurValue.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPurValue.ForeColor = System.Drawing.Color.Black
        Me.lblPurValue.Location = New System.Drawing.Point(25, 67)
        Me.lblPurValue.Name = "lblPurValue"
        Me.lblPurValue.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.lblPurValue.Size = New System.Drawing.Size(175, 20)
        Me.lblPurValue.StylePriority.UseFont = False
        Me.lblPurValue.StylePriority.UseForeColor = False
        Me.lblPurValue.Text = "PurValue"
        Me.lblPurValue.Visible = False
        '
        'cellTPurValue
        '
        Me.cellTPurValue.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cellTPurValue.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cellTPurValue.Location = New System.Drawing.Point(217, 67)
        Me.cellTPurValue.Name = "cellTPurValue"
        Me.cellTPurValue.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.cellTPurValue.Size = New System.Drawing.Size(220, 20)
        Me.cellTPurValue.StylePriority.UseFont = False
        Me.cellTPurValue.StylePriority.UseForeColor = False
        Me.cellTPurValue.StylePriority.UseTextAlignment = False
        XrSummary2.FormatString = "2{0}"
        Me.cellTPurValue.Summary = XrSummary2
        Me.cellTPurValue.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleLeft
        Me.cellTPurValue.Visible = False
        '
        'cellTPMSalQtyValue
        '
        Me.cellTPMSalQtyValue.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cellTPMSalQtyValue.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cellTPMSalQtyValue.Location = New System.Drawing.Point(210, 42)
        Me.cellTPMSalQtyValue.Name = "cellTPMSalQtyValue"
        Me.cellTPMSalQtyValue.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.cellTPMSalQtyValue.Size = New System.Drawing.Size(220, 20)
        Me.cellTPMSalQtyValue.StylePriority.UseFont = False
        Me.cellTPMSalQtyValue.StylePriority.UseForeColor = False
        Me.cellTPMSalQtyValue.StylePriority.UseTextAlignment = False
        XrSummary3.FormatString = "2{0}"
        Me.cellTPMSalQtyValue.Summary = XrSummary3
        Me.cellTPMSalQtyValue.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleLeft
        '
        'XrLabel4
        '
        Me.XrLabel4.Font = New System.Drawing.Font("Tahoma", 14.0!, System.Drawing.FontStyle.Bold)
        Me.XrLabel4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.XrLabel4.Location = New System.Drawing.Point(242, 0)
        Me.XrLabel4.Name = "XrLabel4"
        Me.XrLabel4.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel4.Size = New System.Drawing.Size(183, 33)
        Me.XrLabel4.StylePriority.UseForeColor = False
        Me.XrLabel4.Text = "No Record Found"
        Me.XrLabel4.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleLeft
        '
        'hdOrderQty
        '
        Me.hdOrderQty.Location = New System.Drawing.Point(755, 0)
        Me.hdOrderQty.Name = "hdOrderQty"
        Me.hdOrderQty.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.hdOrderQty.Size = New System.Drawing.Size(78, 25)
        Me.hdOrderQty.StylePriority.UseTextAlignment = False
        Me.hdOrderQty.Text = "OrderQty"
        Me.hdOrderQty.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'hdStkVal
        '
        Me.hdStkVal.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.hdStkVal.Location = New System.Drawing.Point(672, 0)
        Me.hdStkVal.Name = "hdStkVal"
        Me.hdStkVal.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.hdStkVal.Size = New System.Drawing.Size(83, 25)
        Me.hdStkVal.StylePriority.UseFont = False
        Me.hdStkVal.StylePriority.UseTextAlignment = False
        Me.hdStkVal.Text = "StockValue"
        Me.hdStkVal.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'hdSalValue
        '
        Me.hdSalValue.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.hdSalValue.Location = New System.Drawing.Point(589, 0)
        Me.hdSalValue.Name = "hdSalValue"
        Me.hdSalValue.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.hdSalValue.Size = New System.Drawing.Size(83, 25)
        Me.hdSalValue.StylePriority.UseFont = False
        Me.hdSalValue.StylePriority.UseTextAlignment = False
        Me.hdSalValue.Text = "Sales"
        Me.hdSalValue.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'hdClsStk
        '
        Me.hdClsStk.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.hdClsStk.Location = New System.Drawing.Point(521, 0)
        Me.hdClsStk.Name = "hdClsStk"
        Me.hdClsStk.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.hdClsStk.Size = New System.Drawing.Size(68, 25)
        Me.hdClsStk.StylePriority.UseFont = False
        Me.hdClsStk.StylePriority.UseTextAlignment = False
        Me.hdClsStk.Text = "CloseStk"
        Me.hdClsStk.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'hdAdj
        '
        Me.hdAdj.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.hdAdj.Location = New System.Drawing.Point(469, 0)
        Me.hdAdj.Name = "hdAdj"
        Me.hdAdj.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.hdAdj.Size = New System.Drawing.Size(52, 25)
        Me.hdAdj.StylePriority.UseFont = False
        Me.hdAdj.StylePriority.UseTextAlignment = False
        Me.hdAdj.Text = "Adj"
        Me.hdAdj.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'hdSalQty
        '
        Me.hdSalQty.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.hdSalQty.Location = New System.Drawing.Point(401, 0)
        Me.hdSalQty.Name = "hdSalQty"
        Me.hdSalQty.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.hdSalQty.Size = New System.Drawing.Size(68, 25)
        Me.hdSalQty.StylePriority.UseFont = False
        Me.hdSalQty.StylePriority.UseTextAlignment = False
        Me.hdSalQty.Text = "Sal.Qty"
        Me.hdSalQty.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'hdPMSaleQty
        '
        Me.hdPMSaleQty.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.hdPMSaleQty.Location = New System.Drawing.Point(333, 0)
        Me.hdPMSaleQty.Name = "hdPMSaleQty"
        Me.hdPMSaleQty.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.hdPMSaleQty.Size = New System.Drawing.Size(68, 25)
        Me.hdPMSaleQty.StylePriority.UseFont = False
        Me.hdPMSaleQty.StylePriority.UseTextAlignment = False
        Me.hdPMSaleQty.Text = "PMSalQty"
        Me.hdPMSaleQty.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'hdPurQty
        '
        Me.hdPurQty.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.hdPurQty.Location = New System.Drawing.Point(265, 0)
        Me.hdPurQty.Name = "hdPurQty"
        Me.hdPurQty.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.hdPurQty.Size = New System.Drawing.Size(68, 25)
        Me.hdPurQty.StylePriority.UseFont = False
        Me.hdPurQty.StylePriority.UseTextAlignment = False
        Me.hdPurQty.Text = "Pur.Qty"
        Me.hdPurQty.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'hdOptStk
        '
        Me.hdOptStk.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.hdOptStk.Location = New System.Drawing.Point(197, 0)
        Me.hdOptStk.Name = "hdOptStk"
        Me.hdOptStk.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.hdOptStk.Size = New System.Drawing.Size(68, 25)
        Me.hdOptStk.StylePriority.UseFont = False
        Me.hdOptStk.StylePriority.UseTextAlignment = False
        Me.hdOptStk.Text = "OpenStk"
        Me.hdOptStk.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'hdPack
        '
        Me.hdPack.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.hdPack.Location = New System.Drawing.Point(150, 0)
        Me.hdPack.Name = "hdPack"
        Me.hdPack.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.hdPack.Size = New System.Drawing.Size(47, 25)
        Me.hdPack.StylePriority.UseFont = False
        Me.hdPack.StylePriority.UseTextAlignment = False
        Me.hdPack.Text = "Pack"
        Me.hdPack.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'hdPName
        '
        Me.hdPName.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.hdPName.Location = New System.Drawing.Point(0, 0)
        Me.hdPName.Name = "hdPName"
        Me.hdPName.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.hdPName.Size = New System.Drawing.Size(150, 25)
        Me.hdPName.StylePriority.UseFont = False
        Me.hdPName.StylePriority.UseTextAlignment = False
        Me.hdPName.Text = "ProductName"
        Me.hdPName.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'XrTableRow1
        '
        Me.XrTableRow1.Cells.AddRange(New DevExpress.XtraReports.UI.XRTableCell() {Me.hdPName, Me.hdPack, Me.hdOptStk, Me.hdPurQty, Me.hdPMSaleQty, Me.hdSalQty, Me.hdAdj, Me.hdClsStk, Me.hdSalValue, Me.hdStkVal, Me.hdOrderQty})
        Me.XrTableRow1.Name = "XrTableRow1"
        Me.XrTableRow1.Size = New System.Drawing.Size(833, 25)
        '
        'XrTable1
        '
        Me.XrTable1.BackColor = System.Drawing.Color.Transparent
        Me.XrTable1.BorderColor = System.Drawing.Color.Black
        Me.XrTable1.Borders = CType(((DevExpress.XtraPrinting.BorderSide.Top Or DevExpress.XtraPrinting.BorderSide.Bottom) _
                    Or DevExpress.XtraPrinting.BorderSide.Left), DevExpress.XtraPrinting.BorderSide)
        Me.XrTable1.Location = New System.Drawing.Point(0, 0)
        Me.XrTable1.Name = "XrTable1"
        Me.XrTable1.Rows.AddRange(New DevExpress.XtraReports.UI.XRTableRow() {Me.XrTableRow1})
        Me.XrTable1.Size = New System.Drawing.Size(833, 25)
        Me.XrTable1.StylePriority.UseBackColor = False
        Me.XrTable1.StylePriority.UseBorderColor = False
        Me.XrTable1.StylePriority.UseBorders = False
        '
        'PageHeader
        '
        Me.PageHeader.Controls.AddRange(New DevExpress.XtraReports.UI.XRControl() {Me.XrTable1})
        Me.PageHeader.Height = 25
        Me.PageHeader.Name = "PageHeader"
        '
        'DetailReport
        '
        Me.DetailReport.Bands.AddRange(New DevExpress.XtraReports.UI.Band() {Me.Detail1})
        Me.DetailReport.Name = "DetailReport"
        '
        'Detail1
        '
        Me.Detail1.Controls.AddRange(New DevExpress.XtraReports.UI.XRControl() {Me.XrLabel4})
        Me.Detail1.Height = 33
        Me.Detail1.Name = "Detail1"
        '
        'lblDuplicateCopy
        '
        Me.lblDuplicateCopy.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDuplicateCopy.Location = New System.Drawing.Point(217, 38)
        Me.lblDuplicateCopy.Multiline = True
        Me.lblDuplicateCopy.Name = "lblDuplicateCopy"
        Me.lblDuplicateCopy.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.lblDuplicateCopy.Size = New System.Drawing.Size(408, 20)
        Me.lblDuplicateCopy.StylePriority.UseFont = False
        Me.lblDuplicateCopy.StylePriority.UseTextAlignment = False
        Me.lblDuplicateCopy.Text = " "
        Me.lblDuplicateCopy.TextAlignment = DevExpress.XtraPrinting.TextAlignment.TopCenter
        '
        'RExecutiveReportNew
        '
        Me.Bands.AddRange(New DevExpress.XtraReports.UI.Band() {Me.Detail, Me.ReportHeader, Me.GroupFooter1, Me.ReportFooter, Me.PageHeader, Me.DetailReport})
        Me.Margins = New System.Drawing.Printing.Margins(50, 29, 50, 50)
        Me.PageHeight = 1268
        Me.PageWidth = 929
        Me.PaperKind = System.Drawing.Printing.PaperKind.A4Extra
        Me.Version = "8.2"
        CType(Me.XrTable2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ReSupplierPendings1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.XrTable3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.XrTable1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub
    Friend WithEvents Detail As DevExpress.XtraReports.UI.DetailBand
    Friend WithEvents ReportHeader As DevExpress.XtraReports.UI.ReportHeaderBand
    Friend WithEvents lblBetweenDate As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents lblDistName As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents GroupFooter1 As DevExpress.XtraReports.UI.GroupFooterBand
    Friend WithEvents XrTable3 As DevExpress.XtraReports.UI.XRTable
    Friend WithEvents XrTableRow3 As DevExpress.XtraReports.UI.XRTableRow
    Friend WithEvents SaleVal As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents CloStkVal As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents XrLabel1 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents lblReportTitle As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents lblOpenStockValue As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents lblPrevMonthSaleQtyValue As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents lblColonOSV As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents lblPMSQV As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents cellTOpnStkValue As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents ReportFooter As DevExpress.XtraReports.UI.ReportFooterBand
    Friend WithEvents cellTPMSalQtyValue As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents XrTableCell1 As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents XrTableCell2 As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents lblAddress As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents lblDivName As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents lblReportedDate As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents lblColonPV As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents lblPurValue As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents cellTPurValue As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents XrLabel4 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents hdOrderQty As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents hdStkVal As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents hdSalValue As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents hdClsStk As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents hdAdj As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents hdSalQty As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents hdPMSaleQty As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents hdPurQty As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents hdOptStk As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents hdPack As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents hdPName As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents XrTableRow1 As DevExpress.XtraReports.UI.XRTableRow
    Friend WithEvents XrTable1 As DevExpress.XtraReports.UI.XRTable
    Friend WithEvents CellOQty As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents cellStkVal As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents cellSalVal As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents cellClsStk As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents cellAdj As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents cellsalQty As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents cellPMSaleQty As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents cellPurQty As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents cellOptStk As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents cellPack As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents cellPName As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents XrTableRow2 As DevExpress.XtraReports.UI.XRTableRow
    Friend WithEvents XrTable2 As DevExpress.XtraReports.UI.XRTable
    Friend WithEvents PageHeader As DevExpress.XtraReports.UI.PageHeaderBand
    Friend WithEvents DetailReport As DevExpress.XtraReports.UI.DetailReportBand
    Friend WithEvents Detail1 As DevExpress.XtraReports.UI.DetailBand
    Friend WithEvents XrSubreport1 As DevExpress.XtraReports.UI.XRSubreport
    Private WithEvents ReSupplierPendings1 As Fennoren.Web.PharmanetStockAndSale.RESupplierPendings
    Friend WithEvents lblDuplicateCopy As DevExpress.XtraReports.UI.XRLabel
End Class
