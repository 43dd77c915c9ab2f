''' <summary>
''' The supplier-pendings subreport of RExecutiveReportNew: a caption, a heading row, one row a
''' pending claim (date, number, amount, adjusted, balance, days, reference) and the balance total.
''' RExecutiveReportNew binds the cells to the "SupplierPending" table and hides the parts when it
''' has no rows.
''' </summary>
Public Class RESupplierPendings
    Inherits DevExpress.XtraReports.UI.XtraReport

    ''' <summary>
    ''' Caption label at the top of the report header; the heading table XrTable4 sits directly
    ''' below it at y 20.
    ''' </summary>
    Friend WithEvents XrLabel1 As New DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents XrTable4 As New DevExpress.XtraReports.UI.XRTable
    Friend WithEvents XrTable5 As New DevExpress.XtraReports.UI.XRTable
    Friend WithEvents XrTable1 As New DevExpress.XtraReports.UI.XRTable
    ''' <summary>
    ''' The seven detail cells are declared in heading order and left without text so the caller can
    ''' bind them. CellBalanceTotal is the only cell in the footer row.
    ''' </summary>
    Friend WithEvents CellClaimDate As New DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents CellClaimNo As New DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents CellClaimAmt As New DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents CellAdjAmt As New DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents CellBalance As New DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents CellDays As New DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents CellReference As New DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents CellBalanceTotal As New DevExpress.XtraReports.UI.XRTableCell

    Public Sub New()
        Dim Header As New DevExpress.XtraReports.UI.ReportHeaderBand
        Dim Detail As New DevExpress.XtraReports.UI.DetailBand
        Dim Footer As New DevExpress.XtraReports.UI.GroupFooterBand
        ' A header height of 40 fits the 20-pixel label plus the 20-pixel heading table placed at
        ' y 20.
        Header.Height = 40
        Detail.Height = 20
        Footer.Height = 20
        XrLabel1.Text = "Supplier Pendings"
        XrLabel1.Size = New System.Drawing.Size(800, 20)
        ' The heading row gets seven new caption cells, so XrTable4 has the same column count as
        ' the detail table XrTable5.
        XrTable4.Rows.Add(NewRow(New String() {"Claim Date", "Claim No", "Claim Amt", "Adj Amt", "Balance", "Days", "Reference"}))
        XrTable4.Location = New System.Drawing.Point(0, 20)
        Header.Controls.AddRange(New DevExpress.XtraReports.UI.XRControl() {XrLabel1, XrTable4})
        ' Passing Nothing for the captions makes NewRow use only the seven field cells, in the
        ' same order as the heading above.
        XrTable5.Rows.Add(NewRow(Nothing, CellClaimDate, CellClaimNo, CellClaimAmt, CellAdjAmt, CellBalance, CellDays, CellReference))
        Detail.Controls.Add(XrTable5)
        ' Six blank or caption cells; inserting CellBalanceTotal at index 4 makes seven, which
        ' puts the total under the Balance heading with 'Total' just to its left.
        Dim TotalRow As DevExpress.XtraReports.UI.XRTableRow = NewRow(New String() {"", "", "", "Total", "", ""})
        TotalRow.Cells.Insert(4, CellBalanceTotal)
        XrTable1.Rows.Add(TotalRow)
        Footer.Controls.Add(XrTable1)
        ' This loop must run after every row is built, because each cell's width depends on the
        ' final cell count of its row.
        For Each T As DevExpress.XtraReports.UI.XRTable In New DevExpress.XtraReports.UI.XRTable() {XrTable4, XrTable5, XrTable1}
            T.Size = New System.Drawing.Size(800, 20)
            T.Borders = DevExpress.XtraPrinting.BorderSide.All
            For Each Row As DevExpress.XtraReports.UI.XRTableRow In T.Rows
                Row.Size = New System.Drawing.Size(800, 20)
                For Each Cell As DevExpress.XtraReports.UI.XRTableCell In Row.Cells
                    ' Integer division: seven cells give 800 \ 7 = 114 pixels each, 798 in all,
                    ' which leaves 2 pixels of the row unused.
                    Cell.Size = New System.Drawing.Size(800 \ Row.Cells.Count, 20)
                Next
            Next
        Next
        Bands.AddRange(New DevExpress.XtraReports.UI.Band() {Header, Detail, Footer})
    End Sub

    ''' <summary>A table row of the given cells, or of new cells holding the given captions.</summary>
    Private Shared Function NewRow(ByVal Captions() As String, ByVal ParamArray Cells() As DevExpress.XtraReports.UI.XRTableCell) As DevExpress.XtraReports.UI.XRTableRow
        Dim Row As New DevExpress.XtraReports.UI.XRTableRow
        ' With no captions, only the given cells go in. When both are passed, the caption cells
        ' come first.
        If Captions IsNot Nothing Then
            For Each Caption As String In Captions
                Row.Cells.Add(New DevExpress.XtraReports.UI.XRTableCell With {.Text = Caption})
            Next
        End If
        Row.Cells.AddRange(Cells)
        Return Row
    End Function
End Class
