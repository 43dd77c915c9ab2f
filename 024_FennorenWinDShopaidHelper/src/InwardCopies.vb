Imports FarPoint.Win.Spread
Imports Fennoren.Win.DShopaid.Helper

Namespace Global.Fennoren.Win.DShopaid.InwardCopies

    ''' <summary>
    ''' Read-only view of one goods receipt: its lines (product, batch, quantities, prices, amounts)
    ''' in a grid. The receipt is found by its document number PNumber and PDate, or, when
    ''' InputsBasedOnBNumber is False, by SeriesName, GrnNumber and PDate. Escape closes the view.
    ''' </summary>
    Public Class PurchaseView
        Inherits DevExpress.XtraEditors.XtraForm

        Public GrnNumber As Integer
        Public PNumber As String
        Public PDate As Date
        Public SeriesName As String
        Public TransMode As Integer
        Public MasterForm As DevExpress.XtraEditors.XtraForm
        Public FrmObject As Form
        Public MenuId As Integer
        Public InputsBasedOnBNumber As Boolean
        Public BillCollection As Collection
        Public CollectionRowId As Integer
        Public GrnViewCaption As String

        Friend WithEvents sprProductInfo As FpSpread

        Public Sub New()
            MyBase.New()
            sprProductInfo = ViewGrid.NewGrid("sprProductInfo")
            Me.Controls.Add(sprProductInfo)
            Me.KeyPreview = True
            Me.ClientSize = New System.Drawing.Size(760, 400)
            Me.Name = "PurchaseView"
            Me.Text = "Purchase View"
        End Sub

        ''' <summary>Loads the lines of the receipt into the grid and names it in the caption.</summary>
        Public Sub LoadGrnInformation()
            Dim Con As IDbConnection = Util.GetConnection()
            Try
                Con.Open()
                Dim Lines As DataTable
                Const Columns As String = "Select P.Productcode As ProductCode, M.ProductName, P.Batchdescription As Batch, P.Stockreceived As Quantity, P.FreeQty, P.Purchaseprice As PurchasePrice, P.MRP, P.DiscountAmount As Discount, P.Taxamount As Tax, P.TotalNet As Amount From PurchaseTrans P Left Join Products M On M.ProductCode = P.Productcode "
                If InputsBasedOnBNumber Then
                    Lines = ViewGrid.Query(Columns & "Where P.TransNo=@PNumber And P.Grndate=@PDate Order By P.ID", Con, "@PNumber", PNumber, "@PDate", PDate.Date)
                Else
                    Lines = ViewGrid.Query(Columns & "Where P.InvoiceSeries=@Series And P.Grnnumber=@GrnNumber And P.Grndate=@PDate Order By P.ID", Con, "@Series", SeriesName, "@GrnNumber", GrnNumber, "@PDate", PDate.Date)
                End If
                ViewGrid.Fill(sprProductInfo, Lines)
                Me.Text = IIf(String.IsNullOrEmpty(GrnViewCaption), "Purchase " & PNumber & " of " & Format(PDate, "dd/MM/yyyy"), GrnViewCaption)
            Finally
                Con.Dispose()
            End Try
        End Sub

        Private Sub PurchaseView_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
            If e.KeyCode = Keys.Escape Then Me.Close()
        End Sub
    End Class

    ''' <summary>
    ''' The purchase copies screen. DispMsg holds the message the cancellation of a document
    ''' leaves for the screen to show (for example that a return was already adjusted).
    ''' </summary>
    Public NotInheritable Class PurchaseCopies
        Public Shared DispMsg As String = ""
    End Class
End Namespace
