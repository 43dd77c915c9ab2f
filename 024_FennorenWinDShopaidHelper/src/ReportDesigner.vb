Imports FarPoint.Win.Spread
Imports DevExpress.XtraEditors
Imports Fennoren.Win.DShopaid.Helper

Namespace Global.Fennoren.Win.DShopaid.ReportDesigner

    ''' <summary>
    ''' Product flow analysis: every receipt and every sale or adjustment of one product between
    ''' two dates, in date order. The header grid holds the from date (row 0), the to date (row 1)
    ''' and the product (row 2, its code in the cell's Tag); PreLoad lists the movements.
    ''' </summary>
    Public Class ProductFlowAnalysis
        Inherits DevExpress.XtraEditors.XtraForm

        Public MenuId As Integer
        Public ReportMode As Integer

        Friend WithEvents sprPFlowHeader As FpSpread
        Friend WithEvents sprPFlow As FpSpread

        Public Sub New()
            MyBase.New()
            sprPFlow = ViewGrid.NewGrid("sprPFlow")
            sprPFlowHeader = ViewGrid.NewGrid("sprPFlowHeader")
            sprPFlowHeader.Dock = System.Windows.Forms.DockStyle.Top
            sprPFlowHeader.Height = 90
            Dim Header As SheetView = sprPFlowHeader.ActiveSheet
            Header.ColumnCount = 2
            Header.RowCount = 3
            Header.Cells(0, 0).Text = "From Date"
            Header.Cells(1, 0).Text = "To Date"
            Header.Cells(2, 0).Text = "Product"
            Me.Controls.Add(sprPFlow)
            Me.Controls.Add(sprPFlowHeader)
            Me.ClientSize = New System.Drawing.Size(760, 460)
            Me.Name = "ProductFlowAnalysis"
            Me.Text = "Product Flow Analysis"
        End Sub

        ''' <summary>Lists the movements of the product of the header between its two dates.</summary>
        Public Sub PreLoad()
            Dim Header As SheetView = sprPFlowHeader.ActiveSheet
            Dim FromDate, ToDate As Date
            If Not Date.TryParse(Header.Cells(0, 1).Text, FromDate) Or Not Date.TryParse(Header.Cells(1, 1).Text, ToDate) Then
                XtraMessageBox.Show("Enter the From and To dates", Util.MsgHeader, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            Dim ProductCode As Integer = CInt(Val(Header.Cells(2, 1).Tag))
            If ProductCode = 0 Then
                XtraMessageBox.Show("Select the Product", Util.MsgHeader, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            Dim Con As IDbConnection = Util.GetConnection()
            Try
                Con.Open()
                ViewGrid.Fill(sprPFlow, ViewGrid.Query( _
                    "Select Grndate As TransDate, TransNo As Document, 'Receipt' As Movement, SeriesTransID, Batchdescription As Batch, Stockreceived + Coalesce(FreeQty,0) As Quantity From PurchaseTrans " & _
                    "Where Productcode=@Product And Grndate Between @From And @To " & _
                    "Union All Select Transactiondate, BNumber, 'Sale/Adjustment', SeriesTransID, Batchdescription, Quantity From Productsaleinformation " & _
                    "Where Productcode=@Product And Transactiondate Between @From And @To Order By 1", _
                    Con, "@Product", ProductCode, "@From", FromDate.Date, "@To", ToDate.Date))
            Finally
                Con.Dispose()
            End Try
        End Sub
    End Class
End Namespace
