<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Public Class RStockAndSalesStatementReportProductwise
    Inherits DevExpress.XtraReports.UI.XtraReport

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        'This call is required by the Designer
        InitializeComponent()
    End Sub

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
    'It can be modified using the Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Detail = New DevExpress.XtraReports.UI.DetailBand
        Me.PageHeader = New DevExpress.XtraReports.UI.PageHeaderBand
        Me.XrTable2 = New DevExpress.XtraReports.UI.XRTable
        Me.XrTableRow3 = New DevExpress.XtraReports.UI.XRTableRow
        Me.XrTableCell13 = New DevExpress.XtraReports.UI.XRTableCell
        Me.cellMfrCode = New DevExpress.XtraReports.UI.XRTableCell
        Me.XrTableCell15 = New DevExpress.XtraReports.UI.XRTableCell
        Me.cellPCode = New DevExpress.XtraReports.UI.XRTableCell
        Me.XrTableCell14 = New DevExpress.XtraReports.UI.XRTableCell
        Me.cellPName = New DevExpress.XtraReports.UI.XRTableCell
        Me.XrTable3 = New DevExpress.XtraReports.UI.XRTable
        Me.XrTableRow2 = New DevExpress.XtraReports.UI.XRTableRow
        Me.XrTableCell16 = New DevExpress.XtraReports.UI.XRTableCell
        Me.hdTotalAmount = New DevExpress.XtraReports.UI.XRTableCell
        Me.XrTableCell1 = New DevExpress.XtraReports.UI.XRTableCell
        Me.XrTableCell2 = New DevExpress.XtraReports.UI.XRTableCell
        Me.XrTableCell3 = New DevExpress.XtraReports.UI.XRTableCell
        Me.XrTableCell4 = New DevExpress.XtraReports.UI.XRTableCell
        Me.XrTableCell5 = New DevExpress.XtraReports.UI.XRTableCell
        Me.XrTableCell6 = New DevExpress.XtraReports.UI.XRTableCell
        Me.XrTableCell7 = New DevExpress.XtraReports.UI.XRTableCell
        Me.XrTableCell8 = New DevExpress.XtraReports.UI.XRTableCell
        Me.XrTableCell9 = New DevExpress.XtraReports.UI.XRTableCell
        Me.XrTableCell10 = New DevExpress.XtraReports.UI.XRTableCell
        Me.XrTableCell11 = New DevExpress.XtraReports.UI.XRTableCell
        Me.XrTableCell12 = New DevExpress.XtraReports.UI.XRTableCell
        Me.PageFooter = New DevExpress.XtraReports.UI.PageFooterBand
        Me.ReportHeader = New DevExpress.XtraReports.UI.ReportHeaderBand
        Me.rptHeader = New DevExpress.XtraReports.UI.XRLabel
        Me.DetailReport = New DevExpress.XtraReports.UI.DetailReportBand
        Me.Detail1 = New DevExpress.XtraReports.UI.DetailBand
        Me.XrTable1 = New DevExpress.XtraReports.UI.XRTable
        Me.XrTableRow1 = New DevExpress.XtraReports.UI.XRTableRow
        Me.cellMonthOfStat = New DevExpress.XtraReports.UI.XRTableCell
        Me.cellOStock = New DevExpress.XtraReports.UI.XRTableCell
        Me.cellReceipt = New DevExpress.XtraReports.UI.XRTableCell
        Me.cellPrevSale = New DevExpress.XtraReports.UI.XRTableCell
        Me.cellSales = New DevExpress.XtraReports.UI.XRTableCell
        Me.cellSalesFree = New DevExpress.XtraReports.UI.XRTableCell
        Me.cellAdjustment = New DevExpress.XtraReports.UI.XRTableCell
        Me.cellCStock = New DevExpress.XtraReports.UI.XRTableCell
        Me.cellStockFree = New DevExpress.XtraReports.UI.XRTableCell
        Me.cellStockValue = New DevExpress.XtraReports.UI.XRTableCell
        Me.cellStockValuewithoutTax = New DevExpress.XtraReports.UI.XRTableCell
        Me.cellSaleValue = New DevExpress.XtraReports.UI.XRTableCell
        Me.cellSaleValueWithoutTax = New DevExpress.XtraReports.UI.XRTableCell
        Me.cellPendingOrder = New DevExpress.XtraReports.UI.XRTableCell
        Me.GroupFooter1 = New DevExpress.XtraReports.UI.GroupFooterBand
        Me.lblSaleValue = New DevExpress.XtraReports.UI.XRLabel
        Me.lblClosingStock = New DevExpress.XtraReports.UI.XRLabel
        Me.lblSales = New DevExpress.XtraReports.UI.XRLabel
        Me.lblOStock = New DevExpress.XtraReports.UI.XRLabel
        Me.XrLabel1 = New DevExpress.XtraReports.UI.XRLabel
        Me.BottomMargin = New DevExpress.XtraReports.UI.BottomMarginBand
        Me.XrPageInfo1 = New DevExpress.XtraReports.UI.XRPageInfo
        Me.DetailReport1 = New DevExpress.XtraReports.UI.DetailReportBand
        Me.Detail2 = New DevExpress.XtraReports.UI.DetailBand
        Me.XrLabel2 = New DevExpress.XtraReports.UI.XRLabel
        CType(Me.XrTable2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.XrTable3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.XrTable1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'Detail
        '
        Me.Detail.Height = 0
        Me.Detail.Name = "Detail"
        '
        'PageHeader
        '
        Me.PageHeader.Controls.AddRange(New DevExpress.XtraReports.UI.XRControl() {Me.XrTable2, Me.XrTable3})
        Me.PageHeader.Height = 57
        Me.PageHeader.Name = "PageHeader"
        '
        'XrTable2
        '
        Me.XrTable2.BorderColor = System.Drawing.Color.Black
        Me.XrTable2.Borders = CType(((DevExpress.XtraPrinting.BorderSide.Left Or DevExpress.XtraPrinting.BorderSide.Right) _
                    Or DevExpress.XtraPrinting.BorderSide.Bottom), DevExpress.XtraPrinting.BorderSide)
        Me.XrTable2.Location = New System.Drawing.Point(0, 0)
        Me.XrTable2.Name = "XrTable2"
        Me.XrTable2.ParentStyleUsing.UseBorderColor = False
        Me.XrTable2.ParentStyleUsing.UseBorders = False
        Me.XrTable2.Rows.AddRange(New DevExpress.XtraReports.UI.XRTableRow() {Me.XrTableRow3})
        Me.XrTable2.Size = New System.Drawing.Size(867, 23)
        '
        'XrTableRow3
        '
        Me.XrTableRow3.BackColor = System.Drawing.Color.FromArgb(CType(CType(244, Byte), Integer), CType(CType(155, Byte), Integer), CType(CType(24, Byte), Integer))
        Me.XrTableRow3.Cells.AddRange(New DevExpress.XtraReports.UI.XRTableCell() {Me.XrTableCell13, Me.cellMfrCode, Me.XrTableCell15, Me.cellPCode, Me.XrTableCell14, Me.cellPName})
        Me.XrTableRow3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.XrTableRow3.ForeColor = System.Drawing.Color.White
        Me.XrTableRow3.Name = "XrTableRow3"
        Me.XrTableRow3.ParentStyleUsing.UseBackColor = False
        Me.XrTableRow3.ParentStyleUsing.UseBorderColor = False
        Me.XrTableRow3.ParentStyleUsing.UseBorders = False
        Me.XrTableRow3.ParentStyleUsing.UseFont = False
        Me.XrTableRow3.ParentStyleUsing.UseForeColor = False
        Me.XrTableRow3.Size = New System.Drawing.Size(867, 23)
        '
        'XrTableCell13
        '
        Me.XrTableCell13.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.XrTableCell13.Location = New System.Drawing.Point(0, 0)
        Me.XrTableCell13.Name = "XrTableCell13"
        Me.XrTableCell13.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrTableCell13.ParentStyleUsing.UseBorders = False
        Me.XrTableCell13.ParentStyleUsing.UseFont = False
        Me.XrTableCell13.Size = New System.Drawing.Size(133, 23)
        Me.XrTableCell13.Text = "Manufacturer Code"
        Me.XrTableCell13.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleLeft
        '
        'cellMfrCode
        '
        Me.cellMfrCode.Location = New System.Drawing.Point(133, 0)
        Me.cellMfrCode.Name = "cellMfrCode"
        Me.cellMfrCode.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.cellMfrCode.Size = New System.Drawing.Size(167, 23)
        Me.cellMfrCode.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleLeft
        '
        'XrTableCell15
        '
        Me.XrTableCell15.Location = New System.Drawing.Point(300, 0)
        Me.XrTableCell15.Name = "XrTableCell15"
        Me.XrTableCell15.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrTableCell15.Size = New System.Drawing.Size(108, 23)
        Me.XrTableCell15.Text = "Product Code"
        Me.XrTableCell15.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleLeft
        '
        'cellPCode
        '
        Me.cellPCode.Location = New System.Drawing.Point(408, 0)
        Me.cellPCode.Name = "cellPCode"
        Me.cellPCode.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.cellPCode.Size = New System.Drawing.Size(117, 23)
        Me.cellPCode.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleLeft
        '
        'XrTableCell14
        '
        Me.XrTableCell14.Location = New System.Drawing.Point(525, 0)
        Me.XrTableCell14.Name = "XrTableCell14"
        Me.XrTableCell14.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrTableCell14.Size = New System.Drawing.Size(92, 23)
        Me.XrTableCell14.Text = "Product Name"
        Me.XrTableCell14.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleLeft
        '
        'cellPName
        '
        Me.cellPName.Location = New System.Drawing.Point(617, 0)
        Me.cellPName.Name = "cellPName"
        Me.cellPName.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.cellPName.Size = New System.Drawing.Size(250, 23)
        Me.cellPName.Text = "cellPName"
        Me.cellPName.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleLeft
        '
        'XrTable3
        '
        Me.XrTable3.BorderColor = System.Drawing.Color.White
        Me.XrTable3.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.XrTable3.Location = New System.Drawing.Point(0, 33)
        Me.XrTable3.Name = "XrTable3"
        Me.XrTable3.ParentStyleUsing.UseBorderColor = False
        Me.XrTable3.ParentStyleUsing.UseBorders = False
        Me.XrTable3.ParentStyleUsing.UseFont = False
        Me.XrTable3.Rows.AddRange(New DevExpress.XtraReports.UI.XRTableRow() {Me.XrTableRow2})
        Me.XrTable3.Size = New System.Drawing.Size(1550, 24)
        '
        'XrTableRow2
        '
        Me.XrTableRow2.Cells.AddRange(New DevExpress.XtraReports.UI.XRTableCell() {Me.XrTableCell16, Me.hdTotalAmount, Me.XrTableCell1, Me.XrTableCell2, Me.XrTableCell3, Me.XrTableCell4, Me.XrTableCell5, Me.XrTableCell6, Me.XrTableCell7, Me.XrTableCell8, Me.XrTableCell9, Me.XrTableCell10, Me.XrTableCell11, Me.XrTableCell12})
        Me.XrTableRow2.Name = "XrTableRow2"
        Me.XrTableRow2.Size = New System.Drawing.Size(1550, 24)
        Me.XrTableRow2.StyleName = "XrControlStyle1"
        '
        'XrTableCell16
        '
        Me.XrTableCell16.BackColor = System.Drawing.Color.FromArgb(CType(CType(84, Byte), Integer), CType(CType(132, Byte), Integer), CType(CType(213, Byte), Integer))
        Me.XrTableCell16.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.XrTableCell16.ForeColor = System.Drawing.Color.White
        Me.XrTableCell16.Location = New System.Drawing.Point(0, 0)
        Me.XrTableCell16.Name = "XrTableCell16"
        Me.XrTableCell16.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrTableCell16.ParentStyleUsing.UseBackColor = False
        Me.XrTableCell16.ParentStyleUsing.UseFont = False
        Me.XrTableCell16.ParentStyleUsing.UseForeColor = False
        Me.XrTableCell16.Size = New System.Drawing.Size(100, 24)
        Me.XrTableCell16.Text = "Month Of Statistics"
        Me.XrTableCell16.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleLeft
        '
        'hdTotalAmount
        '
        Me.hdTotalAmount.BackColor = System.Drawing.Color.FromArgb(CType(CType(84, Byte), Integer), CType(CType(132, Byte), Integer), CType(CType(213, Byte), Integer))
        Me.hdTotalAmount.BorderColor = System.Drawing.Color.White
        Me.hdTotalAmount.Borders = DevExpress.XtraPrinting.BorderSide.Left
        Me.hdTotalAmount.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.hdTotalAmount.ForeColor = System.Drawing.Color.White
        Me.hdTotalAmount.Location = New System.Drawing.Point(100, 0)
        Me.hdTotalAmount.Name = "hdTotalAmount"
        Me.hdTotalAmount.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.hdTotalAmount.ParentStyleUsing.UseBackColor = False
        Me.hdTotalAmount.ParentStyleUsing.UseBorderColor = False
        Me.hdTotalAmount.ParentStyleUsing.UseBorders = False
        Me.hdTotalAmount.ParentStyleUsing.UseFont = False
        Me.hdTotalAmount.ParentStyleUsing.UseForeColor = False
        Me.hdTotalAmount.Size = New System.Drawing.Size(150, 24)
        Me.hdTotalAmount.Text = "Opening Stock"
        Me.hdTotalAmount.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        '
        'XrTableCell1
        '
        Me.XrTableCell1.BackColor = System.Drawing.Color.FromArgb(CType(CType(84, Byte), Integer), CType(CType(132, Byte), Integer), CType(CType(213, Byte), Integer))
        Me.XrTableCell1.Borders = DevExpress.XtraPrinting.BorderSide.Left
        Me.XrTableCell1.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.XrTableCell1.ForeColor = System.Drawing.Color.White
        Me.XrTableCell1.Location = New System.Drawing.Point(250, 0)
        Me.XrTableCell1.Name = "XrTableCell1"
        Me.XrTableCell1.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrTableCell1.ParentStyleUsing.UseBackColor = False
        Me.XrTableCell1.ParentStyleUsing.UseBorders = False
        Me.XrTableCell1.ParentStyleUsing.UseFont = False
        Me.XrTableCell1.ParentStyleUsing.UseForeColor = False
        Me.XrTableCell1.Size = New System.Drawing.Size(133, 24)
        Me.XrTableCell1.Text = "Receipt"
        Me.XrTableCell1.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        '
        'XrTableCell2
        '
        Me.XrTableCell2.BackColor = System.Drawing.Color.FromArgb(CType(CType(84, Byte), Integer), CType(CType(132, Byte), Integer), CType(CType(213, Byte), Integer))
        Me.XrTableCell2.Borders = DevExpress.XtraPrinting.BorderSide.Left
        Me.XrTableCell2.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.XrTableCell2.ForeColor = System.Drawing.Color.White
        Me.XrTableCell2.Location = New System.Drawing.Point(383, 0)
        Me.XrTableCell2.Name = "XrTableCell2"
        Me.XrTableCell2.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrTableCell2.ParentStyleUsing.UseBackColor = False
        Me.XrTableCell2.ParentStyleUsing.UseBorders = False
        Me.XrTableCell2.ParentStyleUsing.UseFont = False
        Me.XrTableCell2.ParentStyleUsing.UseForeColor = False
        Me.XrTableCell2.Size = New System.Drawing.Size(134, 24)
        Me.XrTableCell2.Text = "Prev Sale"
        Me.XrTableCell2.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        '
        'XrTableCell3
        '
        Me.XrTableCell3.BackColor = System.Drawing.Color.FromArgb(CType(CType(84, Byte), Integer), CType(CType(132, Byte), Integer), CType(CType(213, Byte), Integer))
        Me.XrTableCell3.Borders = DevExpress.XtraPrinting.BorderSide.Left
        Me.XrTableCell3.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.XrTableCell3.ForeColor = System.Drawing.Color.White
        Me.XrTableCell3.Location = New System.Drawing.Point(517, 0)
        Me.XrTableCell3.Name = "XrTableCell3"
        Me.XrTableCell3.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrTableCell3.ParentStyleUsing.UseBackColor = False
        Me.XrTableCell3.ParentStyleUsing.UseBorders = False
        Me.XrTableCell3.ParentStyleUsing.UseFont = False
        Me.XrTableCell3.ParentStyleUsing.UseForeColor = False
        Me.XrTableCell3.Size = New System.Drawing.Size(125, 24)
        Me.XrTableCell3.Text = "Sales"
        Me.XrTableCell3.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        '
        'XrTableCell4
        '
        Me.XrTableCell4.BackColor = System.Drawing.Color.FromArgb(CType(CType(84, Byte), Integer), CType(CType(132, Byte), Integer), CType(CType(213, Byte), Integer))
        Me.XrTableCell4.Borders = DevExpress.XtraPrinting.BorderSide.Left
        Me.XrTableCell4.ForeColor = System.Drawing.Color.White
        Me.XrTableCell4.Location = New System.Drawing.Point(642, 0)
        Me.XrTableCell4.Name = "XrTableCell4"
        Me.XrTableCell4.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrTableCell4.ParentStyleUsing.UseBackColor = False
        Me.XrTableCell4.ParentStyleUsing.UseBorders = False
        Me.XrTableCell4.ParentStyleUsing.UseForeColor = False
        Me.XrTableCell4.Size = New System.Drawing.Size(108, 24)
        Me.XrTableCell4.Text = "Sales Free"
        Me.XrTableCell4.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        '
        'XrTableCell5
        '
        Me.XrTableCell5.BackColor = System.Drawing.Color.FromArgb(CType(CType(84, Byte), Integer), CType(CType(132, Byte), Integer), CType(CType(213, Byte), Integer))
        Me.XrTableCell5.Borders = DevExpress.XtraPrinting.BorderSide.Left
        Me.XrTableCell5.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.XrTableCell5.ForeColor = System.Drawing.Color.White
        Me.XrTableCell5.Location = New System.Drawing.Point(750, 0)
        Me.XrTableCell5.Name = "XrTableCell5"
        Me.XrTableCell5.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrTableCell5.ParentStyleUsing.UseBackColor = False
        Me.XrTableCell5.ParentStyleUsing.UseBorders = False
        Me.XrTableCell5.ParentStyleUsing.UseFont = False
        Me.XrTableCell5.ParentStyleUsing.UseForeColor = False
        Me.XrTableCell5.Size = New System.Drawing.Size(100, 24)
        Me.XrTableCell5.Text = "Adjustment"
        Me.XrTableCell5.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        '
        'XrTableCell6
        '
        Me.XrTableCell6.BackColor = System.Drawing.Color.FromArgb(CType(CType(84, Byte), Integer), CType(CType(132, Byte), Integer), CType(CType(213, Byte), Integer))
        Me.XrTableCell6.Borders = DevExpress.XtraPrinting.BorderSide.Left
        Me.XrTableCell6.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.XrTableCell6.ForeColor = System.Drawing.Color.White
        Me.XrTableCell6.Location = New System.Drawing.Point(850, 0)
        Me.XrTableCell6.Name = "XrTableCell6"
        Me.XrTableCell6.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrTableCell6.ParentStyleUsing.UseBackColor = False
        Me.XrTableCell6.ParentStyleUsing.UseBorders = False
        Me.XrTableCell6.ParentStyleUsing.UseFont = False
        Me.XrTableCell6.ParentStyleUsing.UseForeColor = False
        Me.XrTableCell6.Size = New System.Drawing.Size(108, 24)
        Me.XrTableCell6.Text = "Closing Stock"
        Me.XrTableCell6.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        '
        'XrTableCell7
        '
        Me.XrTableCell7.BackColor = System.Drawing.Color.FromArgb(CType(CType(84, Byte), Integer), CType(CType(132, Byte), Integer), CType(CType(213, Byte), Integer))
        Me.XrTableCell7.Borders = DevExpress.XtraPrinting.BorderSide.Left
        Me.XrTableCell7.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.XrTableCell7.ForeColor = System.Drawing.Color.White
        Me.XrTableCell7.Location = New System.Drawing.Point(958, 0)
        Me.XrTableCell7.Name = "XrTableCell7"
        Me.XrTableCell7.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrTableCell7.ParentStyleUsing.UseBackColor = False
        Me.XrTableCell7.ParentStyleUsing.UseBorders = False
        Me.XrTableCell7.ParentStyleUsing.UseFont = False
        Me.XrTableCell7.ParentStyleUsing.UseForeColor = False
        Me.XrTableCell7.Size = New System.Drawing.Size(84, 24)
        Me.XrTableCell7.Text = "Stock Free"
        Me.XrTableCell7.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        '
        'XrTableCell8
        '
        Me.XrTableCell8.BackColor = System.Drawing.Color.FromArgb(CType(CType(84, Byte), Integer), CType(CType(132, Byte), Integer), CType(CType(213, Byte), Integer))
        Me.XrTableCell8.Borders = DevExpress.XtraPrinting.BorderSide.Left
        Me.XrTableCell8.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.XrTableCell8.ForeColor = System.Drawing.Color.White
        Me.XrTableCell8.Location = New System.Drawing.Point(1042, 0)
        Me.XrTableCell8.Name = "XrTableCell8"
        Me.XrTableCell8.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrTableCell8.ParentStyleUsing.UseBackColor = False
        Me.XrTableCell8.ParentStyleUsing.UseBorders = False
        Me.XrTableCell8.ParentStyleUsing.UseFont = False
        Me.XrTableCell8.ParentStyleUsing.UseForeColor = False
        Me.XrTableCell8.Size = New System.Drawing.Size(91, 24)
        Me.XrTableCell8.Text = "Stock Value"
        Me.XrTableCell8.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        '
        'XrTableCell9
        '
        Me.XrTableCell9.BackColor = System.Drawing.Color.FromArgb(CType(CType(84, Byte), Integer), CType(CType(132, Byte), Integer), CType(CType(213, Byte), Integer))
        Me.XrTableCell9.Borders = DevExpress.XtraPrinting.BorderSide.Left
        Me.XrTableCell9.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.XrTableCell9.ForeColor = System.Drawing.Color.White
        Me.XrTableCell9.Location = New System.Drawing.Point(1133, 0)
        Me.XrTableCell9.Name = "XrTableCell9"
        Me.XrTableCell9.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrTableCell9.ParentStyleUsing.UseBackColor = False
        Me.XrTableCell9.ParentStyleUsing.UseBorders = False
        Me.XrTableCell9.ParentStyleUsing.UseFont = False
        Me.XrTableCell9.ParentStyleUsing.UseForeColor = False
        Me.XrTableCell9.Size = New System.Drawing.Size(124, 24)
        Me.XrTableCell9.Text = "StockValue without Tax"
        Me.XrTableCell9.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        '
        'XrTableCell10
        '
        Me.XrTableCell10.BackColor = System.Drawing.Color.FromArgb(CType(CType(84, Byte), Integer), CType(CType(132, Byte), Integer), CType(CType(213, Byte), Integer))
        Me.XrTableCell10.Borders = DevExpress.XtraPrinting.BorderSide.Left
        Me.XrTableCell10.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.XrTableCell10.ForeColor = System.Drawing.Color.White
        Me.XrTableCell10.Location = New System.Drawing.Point(1257, 0)
        Me.XrTableCell10.Name = "XrTableCell10"
        Me.XrTableCell10.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrTableCell10.ParentStyleUsing.UseBackColor = False
        Me.XrTableCell10.ParentStyleUsing.UseBorders = False
        Me.XrTableCell10.ParentStyleUsing.UseFont = False
        Me.XrTableCell10.ParentStyleUsing.UseForeColor = False
        Me.XrTableCell10.Size = New System.Drawing.Size(85, 24)
        Me.XrTableCell10.Text = "SaleValue"
        Me.XrTableCell10.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        '
        'XrTableCell11
        '
        Me.XrTableCell11.BackColor = System.Drawing.Color.FromArgb(CType(CType(84, Byte), Integer), CType(CType(132, Byte), Integer), CType(CType(213, Byte), Integer))
        Me.XrTableCell11.Borders = DevExpress.XtraPrinting.BorderSide.Left
        Me.XrTableCell11.ForeColor = System.Drawing.Color.White
        Me.XrTableCell11.Location = New System.Drawing.Point(1342, 0)
        Me.XrTableCell11.Name = "XrTableCell11"
        Me.XrTableCell11.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrTableCell11.ParentStyleUsing.UseBackColor = False
        Me.XrTableCell11.ParentStyleUsing.UseBorders = False
        Me.XrTableCell11.ParentStyleUsing.UseForeColor = False
        Me.XrTableCell11.Size = New System.Drawing.Size(125, 24)
        Me.XrTableCell11.Text = "SaleValue without Tax"
        Me.XrTableCell11.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        '
        'XrTableCell12
        '
        Me.XrTableCell12.BackColor = System.Drawing.Color.FromArgb(CType(CType(84, Byte), Integer), CType(CType(132, Byte), Integer), CType(CType(213, Byte), Integer))
        Me.XrTableCell12.Borders = DevExpress.XtraPrinting.BorderSide.Left
        Me.XrTableCell12.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.XrTableCell12.ForeColor = System.Drawing.Color.White
        Me.XrTableCell12.Location = New System.Drawing.Point(1467, 0)
        Me.XrTableCell12.Name = "XrTableCell12"
        Me.XrTableCell12.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrTableCell12.ParentStyleUsing.UseBackColor = False
        Me.XrTableCell12.ParentStyleUsing.UseBorders = False
        Me.XrTableCell12.ParentStyleUsing.UseFont = False
        Me.XrTableCell12.ParentStyleUsing.UseForeColor = False
        Me.XrTableCell12.Size = New System.Drawing.Size(83, 24)
        Me.XrTableCell12.Text = "Pending Order"
        Me.XrTableCell12.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        '
        'PageFooter
        '
        Me.PageFooter.Height = 0
        Me.PageFooter.Name = "PageFooter"
        '
        'ReportHeader
        '
        Me.ReportHeader.Controls.AddRange(New DevExpress.XtraReports.UI.XRControl() {Me.rptHeader})
        Me.ReportHeader.Height = 52
        Me.ReportHeader.Name = "ReportHeader"
        '
        'rptHeader
        '
        Me.rptHeader.Font = New System.Drawing.Font("Tahoma", 18.0!, System.Drawing.FontStyle.Bold)
        Me.rptHeader.ForeColor = System.Drawing.Color.FromArgb(CType(CType(84, Byte), Integer), CType(CType(132, Byte), Integer), CType(CType(213, Byte), Integer))
        Me.rptHeader.Location = New System.Drawing.Point(492, 0)
        Me.rptHeader.Name = "rptHeader"
        Me.rptHeader.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.rptHeader.ParentStyleUsing.UseBackColor = False
        Me.rptHeader.ParentStyleUsing.UseFont = False
        Me.rptHeader.ParentStyleUsing.UseForeColor = False
        Me.rptHeader.Size = New System.Drawing.Size(625, 42)
        Me.rptHeader.StyleName = "Title"
        Me.rptHeader.Text = "Stock And Sales Statement Productwise Report"
        Me.rptHeader.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        '
        'DetailReport
        '
        Me.DetailReport.Bands.AddRange(New DevExpress.XtraReports.UI.Band() {Me.Detail1, Me.GroupFooter1})
        Me.DetailReport.Name = "DetailReport"
        '
        'Detail1
        '
        Me.Detail1.Controls.AddRange(New DevExpress.XtraReports.UI.XRControl() {Me.XrTable1})
        Me.Detail1.Height = 26
        Me.Detail1.Name = "Detail1"
        '
        'XrTable1
        '
        Me.XrTable1.BorderColor = System.Drawing.Color.White
        Me.XrTable1.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.XrTable1.Location = New System.Drawing.Point(0, 0)
        Me.XrTable1.Name = "XrTable1"
        Me.XrTable1.ParentStyleUsing.UseBorderColor = False
        Me.XrTable1.ParentStyleUsing.UseBorders = False
        Me.XrTable1.ParentStyleUsing.UseFont = False
        Me.XrTable1.Rows.AddRange(New DevExpress.XtraReports.UI.XRTableRow() {Me.XrTableRow1})
        Me.XrTable1.Size = New System.Drawing.Size(1550, 24)
        '
        'XrTableRow1
        '
        Me.XrTableRow1.Cells.AddRange(New DevExpress.XtraReports.UI.XRTableCell() {Me.cellMonthOfStat, Me.cellOStock, Me.cellReceipt, Me.cellPrevSale, Me.cellSales, Me.cellSalesFree, Me.cellAdjustment, Me.cellCStock, Me.cellStockFree, Me.cellStockValue, Me.cellStockValuewithoutTax, Me.cellSaleValue, Me.cellSaleValueWithoutTax, Me.cellPendingOrder})
        Me.XrTableRow1.Name = "XrTableRow1"
        Me.XrTableRow1.Size = New System.Drawing.Size(1550, 24)
        Me.XrTableRow1.StyleName = "XrControlStyle1"
        '
        'cellMonthOfStat
        '
        Me.cellMonthOfStat.BackColor = System.Drawing.Color.FromArgb(CType(CType(196, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cellMonthOfStat.Borders = DevExpress.XtraPrinting.BorderSide.Left
        Me.cellMonthOfStat.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.cellMonthOfStat.Location = New System.Drawing.Point(0, 0)
        Me.cellMonthOfStat.Name = "cellMonthOfStat"
        Me.cellMonthOfStat.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.cellMonthOfStat.ParentStyleUsing.UseBackColor = False
        Me.cellMonthOfStat.ParentStyleUsing.UseBorders = False
        Me.cellMonthOfStat.ParentStyleUsing.UseFont = False
        Me.cellMonthOfStat.Size = New System.Drawing.Size(100, 24)
        Me.cellMonthOfStat.Text = "cellMonthOfStat"
        Me.cellMonthOfStat.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleLeft
        '
        'cellOStock
        '
        Me.cellOStock.BackColor = System.Drawing.Color.FromArgb(CType(CType(196, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cellOStock.Borders = DevExpress.XtraPrinting.BorderSide.Left
        Me.cellOStock.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cellOStock.Location = New System.Drawing.Point(100, 0)
        Me.cellOStock.Name = "cellOStock"
        Me.cellOStock.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.cellOStock.ParentStyleUsing.UseBackColor = False
        Me.cellOStock.ParentStyleUsing.UseBorders = False
        Me.cellOStock.ParentStyleUsing.UseFont = False
        Me.cellOStock.ParentStyleUsing.UseForeColor = False
        Me.cellOStock.Size = New System.Drawing.Size(150, 24)
        Me.cellOStock.Text = "Opening Stock"
        Me.cellOStock.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'cellReceipt
        '
        Me.cellReceipt.BackColor = System.Drawing.Color.FromArgb(CType(CType(196, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cellReceipt.Borders = DevExpress.XtraPrinting.BorderSide.Left
        Me.cellReceipt.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.cellReceipt.Location = New System.Drawing.Point(250, 0)
        Me.cellReceipt.Name = "cellReceipt"
        Me.cellReceipt.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.cellReceipt.ParentStyleUsing.UseBackColor = False
        Me.cellReceipt.ParentStyleUsing.UseBorders = False
        Me.cellReceipt.ParentStyleUsing.UseFont = False
        Me.cellReceipt.ParentStyleUsing.UseForeColor = False
        Me.cellReceipt.Size = New System.Drawing.Size(133, 24)
        Me.cellReceipt.Text = "Receipt"
        Me.cellReceipt.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'cellPrevSale
        '
        Me.cellPrevSale.BackColor = System.Drawing.Color.FromArgb(CType(CType(196, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cellPrevSale.Borders = DevExpress.XtraPrinting.BorderSide.Left
        Me.cellPrevSale.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.cellPrevSale.Location = New System.Drawing.Point(383, 0)
        Me.cellPrevSale.Name = "cellPrevSale"
        Me.cellPrevSale.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.cellPrevSale.ParentStyleUsing.UseBackColor = False
        Me.cellPrevSale.ParentStyleUsing.UseBorders = False
        Me.cellPrevSale.ParentStyleUsing.UseFont = False
        Me.cellPrevSale.ParentStyleUsing.UseForeColor = False
        Me.cellPrevSale.Size = New System.Drawing.Size(134, 24)
        Me.cellPrevSale.Text = "Prev Sale"
        Me.cellPrevSale.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'cellSales
        '
        Me.cellSales.BackColor = System.Drawing.Color.FromArgb(CType(CType(196, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cellSales.Borders = DevExpress.XtraPrinting.BorderSide.Left
        Me.cellSales.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.cellSales.Location = New System.Drawing.Point(517, 0)
        Me.cellSales.Name = "cellSales"
        Me.cellSales.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.cellSales.ParentStyleUsing.UseBackColor = False
        Me.cellSales.ParentStyleUsing.UseBorders = False
        Me.cellSales.ParentStyleUsing.UseFont = False
        Me.cellSales.ParentStyleUsing.UseForeColor = False
        Me.cellSales.Size = New System.Drawing.Size(125, 24)
        Me.cellSales.Text = "Sales"
        Me.cellSales.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'cellSalesFree
        '
        Me.cellSalesFree.BackColor = System.Drawing.Color.FromArgb(CType(CType(196, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cellSalesFree.Borders = DevExpress.XtraPrinting.BorderSide.Left
        Me.cellSalesFree.Location = New System.Drawing.Point(642, 0)
        Me.cellSalesFree.Name = "cellSalesFree"
        Me.cellSalesFree.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.cellSalesFree.ParentStyleUsing.UseBackColor = False
        Me.cellSalesFree.ParentStyleUsing.UseBorders = False
        Me.cellSalesFree.ParentStyleUsing.UseForeColor = False
        Me.cellSalesFree.Size = New System.Drawing.Size(108, 24)
        Me.cellSalesFree.Text = "Sales Free"
        Me.cellSalesFree.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'cellAdjustment
        '
        Me.cellAdjustment.BackColor = System.Drawing.Color.FromArgb(CType(CType(196, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cellAdjustment.Borders = DevExpress.XtraPrinting.BorderSide.Left
        Me.cellAdjustment.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.cellAdjustment.Location = New System.Drawing.Point(750, 0)
        Me.cellAdjustment.Name = "cellAdjustment"
        Me.cellAdjustment.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.cellAdjustment.ParentStyleUsing.UseBackColor = False
        Me.cellAdjustment.ParentStyleUsing.UseBorders = False
        Me.cellAdjustment.ParentStyleUsing.UseFont = False
        Me.cellAdjustment.ParentStyleUsing.UseForeColor = False
        Me.cellAdjustment.Size = New System.Drawing.Size(100, 24)
        Me.cellAdjustment.Text = "Adjustment"
        Me.cellAdjustment.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'cellCStock
        '
        Me.cellCStock.BackColor = System.Drawing.Color.FromArgb(CType(CType(196, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cellCStock.Borders = DevExpress.XtraPrinting.BorderSide.Left
        Me.cellCStock.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.cellCStock.Location = New System.Drawing.Point(850, 0)
        Me.cellCStock.Name = "cellCStock"
        Me.cellCStock.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.cellCStock.ParentStyleUsing.UseBackColor = False
        Me.cellCStock.ParentStyleUsing.UseBorders = False
        Me.cellCStock.ParentStyleUsing.UseFont = False
        Me.cellCStock.ParentStyleUsing.UseForeColor = False
        Me.cellCStock.Size = New System.Drawing.Size(108, 24)
        Me.cellCStock.Text = "Closing Stock"
        Me.cellCStock.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'cellStockFree
        '
        Me.cellStockFree.BackColor = System.Drawing.Color.FromArgb(CType(CType(196, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cellStockFree.Borders = DevExpress.XtraPrinting.BorderSide.Left
        Me.cellStockFree.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.cellStockFree.Location = New System.Drawing.Point(958, 0)
        Me.cellStockFree.Name = "cellStockFree"
        Me.cellStockFree.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.cellStockFree.ParentStyleUsing.UseBackColor = False
        Me.cellStockFree.ParentStyleUsing.UseBorders = False
        Me.cellStockFree.ParentStyleUsing.UseFont = False
        Me.cellStockFree.ParentStyleUsing.UseForeColor = False
        Me.cellStockFree.Size = New System.Drawing.Size(84, 24)
        Me.cellStockFree.Text = "Stock Free"
        Me.cellStockFree.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'cellStockValue
        '
        Me.cellStockValue.BackColor = System.Drawing.Color.FromArgb(CType(CType(196, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cellStockValue.Borders = DevExpress.XtraPrinting.BorderSide.Left
        Me.cellStockValue.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.cellStockValue.Location = New System.Drawing.Point(1042, 0)
        Me.cellStockValue.Name = "cellStockValue"
        Me.cellStockValue.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.cellStockValue.ParentStyleUsing.UseBackColor = False
        Me.cellStockValue.ParentStyleUsing.UseBorders = False
        Me.cellStockValue.ParentStyleUsing.UseFont = False
        Me.cellStockValue.ParentStyleUsing.UseForeColor = False
        Me.cellStockValue.Size = New System.Drawing.Size(91, 24)
        Me.cellStockValue.Text = "Stock Value"
        Me.cellStockValue.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'cellStockValuewithoutTax
        '
        Me.cellStockValuewithoutTax.BackColor = System.Drawing.Color.FromArgb(CType(CType(196, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cellStockValuewithoutTax.Borders = DevExpress.XtraPrinting.BorderSide.Left
        Me.cellStockValuewithoutTax.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.cellStockValuewithoutTax.Location = New System.Drawing.Point(1133, 0)
        Me.cellStockValuewithoutTax.Name = "cellStockValuewithoutTax"
        Me.cellStockValuewithoutTax.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.cellStockValuewithoutTax.ParentStyleUsing.UseBackColor = False
        Me.cellStockValuewithoutTax.ParentStyleUsing.UseBorders = False
        Me.cellStockValuewithoutTax.ParentStyleUsing.UseFont = False
        Me.cellStockValuewithoutTax.ParentStyleUsing.UseForeColor = False
        Me.cellStockValuewithoutTax.Size = New System.Drawing.Size(124, 24)
        Me.cellStockValuewithoutTax.Text = "StockValue without Tax"
        Me.cellStockValuewithoutTax.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'cellSaleValue
        '
        Me.cellSaleValue.BackColor = System.Drawing.Color.FromArgb(CType(CType(196, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cellSaleValue.Borders = DevExpress.XtraPrinting.BorderSide.Left
        Me.cellSaleValue.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.cellSaleValue.Location = New System.Drawing.Point(1257, 0)
        Me.cellSaleValue.Name = "cellSaleValue"
        Me.cellSaleValue.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.cellSaleValue.ParentStyleUsing.UseBackColor = False
        Me.cellSaleValue.ParentStyleUsing.UseBorders = False
        Me.cellSaleValue.ParentStyleUsing.UseFont = False
        Me.cellSaleValue.ParentStyleUsing.UseForeColor = False
        Me.cellSaleValue.Size = New System.Drawing.Size(85, 24)
        Me.cellSaleValue.Text = "SaleValue"
        Me.cellSaleValue.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'cellSaleValueWithoutTax
        '
        Me.cellSaleValueWithoutTax.BackColor = System.Drawing.Color.FromArgb(CType(CType(196, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cellSaleValueWithoutTax.Borders = DevExpress.XtraPrinting.BorderSide.Left
        Me.cellSaleValueWithoutTax.Location = New System.Drawing.Point(1342, 0)
        Me.cellSaleValueWithoutTax.Name = "cellSaleValueWithoutTax"
        Me.cellSaleValueWithoutTax.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.cellSaleValueWithoutTax.ParentStyleUsing.UseBackColor = False
        Me.cellSaleValueWithoutTax.ParentStyleUsing.UseBorders = False
        Me.cellSaleValueWithoutTax.ParentStyleUsing.UseForeColor = False
        Me.cellSaleValueWithoutTax.Size = New System.Drawing.Size(125, 24)
        Me.cellSaleValueWithoutTax.Text = "SaleValue without Tax"
        Me.cellSaleValueWithoutTax.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'cellPendingOrder
        '
        Me.cellPendingOrder.BackColor = System.Drawing.Color.FromArgb(CType(CType(196, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cellPendingOrder.Borders = DevExpress.XtraPrinting.BorderSide.Left
        Me.cellPendingOrder.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.cellPendingOrder.Location = New System.Drawing.Point(1467, 0)
        Me.cellPendingOrder.Name = "cellPendingOrder"
        Me.cellPendingOrder.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.cellPendingOrder.ParentStyleUsing.UseBackColor = False
        Me.cellPendingOrder.ParentStyleUsing.UseBorders = False
        Me.cellPendingOrder.ParentStyleUsing.UseFont = False
        Me.cellPendingOrder.ParentStyleUsing.UseForeColor = False
        Me.cellPendingOrder.Size = New System.Drawing.Size(83, 24)
        Me.cellPendingOrder.Text = "Pending Order"
        Me.cellPendingOrder.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'GroupFooter1
        '
        Me.GroupFooter1.Controls.AddRange(New DevExpress.XtraReports.UI.XRControl() {Me.lblSaleValue, Me.lblClosingStock, Me.lblSales, Me.lblOStock, Me.XrLabel1})
        Me.GroupFooter1.Height = 33
        Me.GroupFooter1.Name = "GroupFooter1"
        Me.GroupFooter1.RepeatEveryPage = True
        '
        'lblSaleValue
        '
        Me.lblSaleValue.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblSaleValue.ForeColor = System.Drawing.Color.FromArgb(CType(CType(244, Byte), Integer), CType(CType(155, Byte), Integer), CType(CType(24, Byte), Integer))
        Me.lblSaleValue.Location = New System.Drawing.Point(1233, 8)
        Me.lblSaleValue.Name = "lblSaleValue"
        Me.lblSaleValue.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.lblSaleValue.ParentStyleUsing.UseFont = False
        Me.lblSaleValue.ParentStyleUsing.UseForeColor = False
        Me.lblSaleValue.Size = New System.Drawing.Size(109, 23)
        Me.lblSaleValue.Text = "0.00"
        Me.lblSaleValue.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'lblClosingStock
        '
        Me.lblClosingStock.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblClosingStock.ForeColor = System.Drawing.Color.FromArgb(CType(CType(244, Byte), Integer), CType(CType(155, Byte), Integer), CType(CType(24, Byte), Integer))
        Me.lblClosingStock.Location = New System.Drawing.Point(858, 8)
        Me.lblClosingStock.Name = "lblClosingStock"
        Me.lblClosingStock.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.lblClosingStock.ParentStyleUsing.UseFont = False
        Me.lblClosingStock.ParentStyleUsing.UseForeColor = False
        Me.lblClosingStock.Size = New System.Drawing.Size(101, 23)
        Me.lblClosingStock.Text = "0.00"
        Me.lblClosingStock.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'lblSales
        '
        Me.lblSales.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblSales.ForeColor = System.Drawing.Color.FromArgb(CType(CType(244, Byte), Integer), CType(CType(155, Byte), Integer), CType(CType(24, Byte), Integer))
        Me.lblSales.Location = New System.Drawing.Point(533, 8)
        Me.lblSales.Name = "lblSales"
        Me.lblSales.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.lblSales.ParentStyleUsing.UseFont = False
        Me.lblSales.ParentStyleUsing.UseForeColor = False
        Me.lblSales.Size = New System.Drawing.Size(109, 23)
        Me.lblSales.Text = "0.00"
        Me.lblSales.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'lblOStock
        '
        Me.lblOStock.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblOStock.ForeColor = System.Drawing.Color.FromArgb(CType(CType(244, Byte), Integer), CType(CType(155, Byte), Integer), CType(CType(24, Byte), Integer))
        Me.lblOStock.Location = New System.Drawing.Point(142, 8)
        Me.lblOStock.Name = "lblOStock"
        Me.lblOStock.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.lblOStock.ParentStyleUsing.UseFont = False
        Me.lblOStock.ParentStyleUsing.UseForeColor = False
        Me.lblOStock.Size = New System.Drawing.Size(109, 23)
        Me.lblOStock.Text = "0.00"
        Me.lblOStock.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'XrLabel1
        '
        Me.XrLabel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(244, Byte), Integer), CType(CType(155, Byte), Integer), CType(CType(24, Byte), Integer))
        Me.XrLabel1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.XrLabel1.ForeColor = System.Drawing.Color.White
        Me.XrLabel1.Location = New System.Drawing.Point(0, 8)
        Me.XrLabel1.Name = "XrLabel1"
        Me.XrLabel1.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel1.ParentStyleUsing.UseBackColor = False
        Me.XrLabel1.ParentStyleUsing.UseFont = False
        Me.XrLabel1.ParentStyleUsing.UseForeColor = False
        Me.XrLabel1.Size = New System.Drawing.Size(83, 23)
        Me.XrLabel1.Text = "Grand Total"
        Me.XrLabel1.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleLeft
        '
        'BottomMargin
        '
        Me.BottomMargin.Controls.AddRange(New DevExpress.XtraReports.UI.XRControl() {Me.XrPageInfo1})
        Me.BottomMargin.Height = 40
        Me.BottomMargin.Name = "BottomMargin"
        '
        'XrPageInfo1
        '
        Me.XrPageInfo1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.XrPageInfo1.ForeColor = System.Drawing.Color.Purple
        Me.XrPageInfo1.Format = "Page : {0 } / {1}"
        Me.XrPageInfo1.Location = New System.Drawing.Point(725, 8)
        Me.XrPageInfo1.Name = "XrPageInfo1"
        Me.XrPageInfo1.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrPageInfo1.ParentStyleUsing.UseFont = False
        Me.XrPageInfo1.ParentStyleUsing.UseForeColor = False
        Me.XrPageInfo1.Size = New System.Drawing.Size(100, 23)
        Me.XrPageInfo1.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        '
        'DetailReport1
        '
        Me.DetailReport1.Bands.AddRange(New DevExpress.XtraReports.UI.Band() {Me.Detail2})
        Me.DetailReport1.Level = 1
        Me.DetailReport1.Name = "DetailReport1"
        '
        'Detail2
        '
        Me.Detail2.Controls.AddRange(New DevExpress.XtraReports.UI.XRControl() {Me.XrLabel2})
        Me.Detail2.Height = 42
        Me.Detail2.Name = "Detail2"
        '
        'XrLabel2
        '
        Me.XrLabel2.Font = New System.Drawing.Font("Tahoma", 14.0!, System.Drawing.FontStyle.Bold)
        Me.XrLabel2.ForeColor = System.Drawing.Color.Maroon
        Me.XrLabel2.Location = New System.Drawing.Point(0, 0)
        Me.XrLabel2.Name = "XrLabel2"
        Me.XrLabel2.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel2.ParentStyleUsing.UseBackColor = False
        Me.XrLabel2.ParentStyleUsing.UseFont = False
        Me.XrLabel2.ParentStyleUsing.UseForeColor = False
        Me.XrLabel2.Size = New System.Drawing.Size(183, 42)
        Me.XrLabel2.Text = "No Records Found"
        Me.XrLabel2.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleLeft
        '
        'RStockAndSalesStatementReportProductwise
        '
        Me.Bands.AddRange(New DevExpress.XtraReports.UI.Band() {Me.Detail, Me.PageHeader, Me.PageFooter, Me.ReportHeader, Me.DetailReport, Me.BottomMargin, Me.DetailReport1})
        Me.Margins = New System.Drawing.Printing.Margins(100, 46, 100, 40)
        Me.PageWidth = 1700
        Me.PaperKind = System.Drawing.Printing.PaperKind.Ledger
        CType(Me.XrTable2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.XrTable3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.XrTable1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub
    Friend WithEvents Detail As DevExpress.XtraReports.UI.DetailBand
    Friend WithEvents PageHeader As DevExpress.XtraReports.UI.PageHeaderBand
    Friend WithEvents PageFooter As DevExpress.XtraReports.UI.PageFooterBand
    Friend WithEvents ReportHeader As DevExpress.XtraReports.UI.ReportHeaderBand
    Friend WithEvents rptHeader As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents DetailReport As DevExpress.XtraReports.UI.DetailReportBand
    Friend WithEvents Detail1 As DevExpress.XtraReports.UI.DetailBand
    Friend WithEvents XrTable1 As DevExpress.XtraReports.UI.XRTable
    Friend WithEvents XrTableRow1 As DevExpress.XtraReports.UI.XRTableRow
    Friend WithEvents cellOStock As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents cellReceipt As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents cellPrevSale As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents cellSales As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents cellSalesFree As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents cellAdjustment As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents cellCStock As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents cellStockFree As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents cellStockValue As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents cellStockValuewithoutTax As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents cellSaleValue As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents cellSaleValueWithoutTax As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents cellPendingOrder As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents GroupFooter1 As DevExpress.XtraReports.UI.GroupFooterBand
    Friend WithEvents XrLabel1 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents lblOStock As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents lblSales As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents lblSaleValue As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents lblClosingStock As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents XrTable3 As DevExpress.XtraReports.UI.XRTable
    Friend WithEvents XrTableRow2 As DevExpress.XtraReports.UI.XRTableRow
    Friend WithEvents hdTotalAmount As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents XrTableCell1 As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents XrTableCell2 As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents XrTableCell3 As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents XrTableCell4 As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents XrTableCell5 As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents XrTableCell6 As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents XrTableCell7 As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents XrTableCell8 As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents XrTableCell9 As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents XrTableCell10 As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents XrTableCell11 As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents XrTableCell12 As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents XrTable2 As DevExpress.XtraReports.UI.XRTable
    Friend WithEvents XrTableRow3 As DevExpress.XtraReports.UI.XRTableRow
    Friend WithEvents XrTableCell13 As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents cellMfrCode As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents XrTableCell15 As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents cellPCode As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents BottomMargin As DevExpress.XtraReports.UI.BottomMarginBand
    Friend WithEvents XrPageInfo1 As DevExpress.XtraReports.UI.XRPageInfo
    Friend WithEvents DetailReport1 As DevExpress.XtraReports.UI.DetailReportBand
    Friend WithEvents Detail2 As DevExpress.XtraReports.UI.DetailBand
    Friend WithEvents XrLabel2 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents XrTableCell14 As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents cellPName As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents XrTableCell16 As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents cellMonthOfStat As DevExpress.XtraReports.UI.XRTableCell
End Class
