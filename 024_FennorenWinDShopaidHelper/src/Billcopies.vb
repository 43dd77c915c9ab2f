Imports FarPoint.Win.Spread
Imports Fennoren.Win.DShopaid.Helper

Namespace Global.Fennoren.Win.DShopaid.Billcopies

    ''' <summary>
    ''' Read-only view of one bill: its lines (product, batch, quantity, rate, amounts) in a grid.
    ''' The bill is found by BNumber and BDate, or, when InputsBasedOnBNumber is False, by
    ''' SeriesName, BillNumber and BDate. Escape closes the view.
    ''' </summary>
    Public Class BillView
        Inherits DevExpress.XtraEditors.XtraForm

        Public BillNumber As Integer
        Public BNumber As String
        Public BDate As Date
        Public SeriesName As String
        Public TransMode As Integer
        Public MasterForm As DevExpress.XtraEditors.XtraForm
        Public FrmObject As Form
        Public MenuId As Integer
        Public InputsBasedOnBNumber As Boolean
        Public BillCollection As Collection
        Public CollectionRowId As Integer
        Public BillViewCaption As String

        Friend WithEvents sprProductInfo As FpSpread

        Public Sub New()
            MyBase.New()
            sprProductInfo = ViewGrid.NewGrid("sprProductInfo")
            Me.Controls.Add(sprProductInfo)
            Me.KeyPreview = True
            Me.ClientSize = New System.Drawing.Size(760, 400)
            Me.Name = "BillView"
            Me.Text = "Bill View"
        End Sub

        ''' <summary>Loads the lines of the bill into the grid and names the bill in the caption.</summary>
        Public Sub LoadBillInformation()
            Dim Con As IDbConnection = Util.GetConnection()
            Try
                Con.Open()
                Dim Lines As DataTable
                Const Columns As String = "Select P.Productcode As ProductCode, M.ProductName, P.Batchdescription As Batch, P.Quantity, P.Freequantity As FreeQty, P.Rate, P.MRP, P.Discountamount As Discount, P.Taxamount As Tax, P.Transactionamount As Amount From Productsaleinformation P Left Join Products M On M.ProductCode = P.Productcode "
                If InputsBasedOnBNumber Then
                    Lines = ViewGrid.Query(Columns & "Where P.BNumber=@BNumber And P.Transactiondate=@BDate Order By P.ID", Con, "@BNumber", BNumber, "@BDate", BDate.Date)
                Else
                    Lines = ViewGrid.Query(Columns & "Where P.SeriesName=@Series And P.BillNumber=@BillNumber And P.Transactiondate=@BDate Order By P.ID", Con, "@Series", SeriesName, "@BillNumber", BillNumber, "@BDate", BDate.Date)
                End If
                ViewGrid.Fill(sprProductInfo, Lines)
                Me.Text = IIf(String.IsNullOrEmpty(BillViewCaption), "Bill " & BNumber & " of " & Format(BDate, "dd/MM/yyyy"), BillViewCaption)
            Finally
                Con.Dispose()
            End Try
        End Sub

        Private Sub BillView_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
            If e.KeyCode = Keys.Escape Then Me.Close()
        End Sub
    End Class

    ''' <summary>
    ''' Read-only view of one quotation: its lines in a grid. The quotation is found by QNumber and
    ''' Qdate (or QuotationNumber when InputsBasedOnQNumber is False). Escape closes the view.
    ''' </summary>
    Public Class QuotationView
        Inherits DevExpress.XtraEditors.XtraForm

        Public QuotationNumber As Integer
        Public QNumber As String
        Public Qdate As Date
        Public TransMode As Integer
        Public MasterForm As DevExpress.XtraEditors.XtraForm
        Public FrmObject As Form
        Public InputsBasedOnQNumber As Boolean
        Public QuotationCollection As Collection
        Public CollectionRowId As Integer
        Public QuotationViewCaption As String

        Friend WithEvents sprProductInfo As FpSpread

        Public Sub New()
            MyBase.New()
            sprProductInfo = ViewGrid.NewGrid("sprProductInfo")
            Me.Controls.Add(sprProductInfo)
            Me.KeyPreview = True
            Me.ClientSize = New System.Drawing.Size(760, 400)
            Me.Name = "QuotationView"
            Me.Text = "Quotation View"
        End Sub

        ''' <summary>Loads the lines of the quotation into the grid and names it in the caption.</summary>
        Public Sub LoadBillInformation()
            Dim Con As IDbConnection = Util.GetConnection()
            Try
                Con.Open()
                Dim Number As Object = IIf(InputsBasedOnQNumber, QNumber, QuotationNumber)
                Dim Lines As DataTable = ViewGrid.Query("Select D.ProductCode, M.ProductName, D.BatchDesc As Batch, D.Qty, D.FreeQty, D.Rate, D.MRP, D.DiscAmt As Discount, D.TaxAmount As Tax, D.TransactionAmount As Amount " & _
                    "From QuotationDetail D Left Join Products M On M.ProductCode = D.ProductCode Where D.QuotationNumber=@Number And D.QuotationDate=@QDate Order By D.Id", _
                    Con, "@Number", Number, "@QDate", Qdate.Date)
                ViewGrid.Fill(sprProductInfo, Lines)
                Me.Text = IIf(String.IsNullOrEmpty(QuotationViewCaption), "Quotation " & Convert.ToString(Number) & " of " & Format(Qdate, "dd/MM/yyyy"), QuotationViewCaption)
            Finally
                Con.Dispose()
            End Try
        End Sub

        Private Sub QuotationView_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
            If e.KeyCode = Keys.Escape Then Me.Close()
        End Sub
    End Class
End Namespace
