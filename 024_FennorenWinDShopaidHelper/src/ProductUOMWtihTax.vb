' Declares the controls and form-level fields of a DevExpress form laid out around unit-of-measure
' and tax spreadsheets, with combo boxes for stock, price, single and general units, plus update
' and cancel buttons. The constructor builds the controls through the designer's
' InitializeComponent. Dispose releases the designer's component container before the base form is
' torn down.
Imports Fennoren.win.DShopaid
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class ProductUOMWtihTax
    Inherits DevExpress.XtraEditors.XtraForm

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents GrpTax As DevExpress.XtraEditors.GroupControl
    Friend WithEvents SprShowTax As FarPoint.Win.Spread.FpSpread
    Friend WithEvents SprShowTax_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents GrpUOM As DevExpress.XtraEditors.GroupControl
    Friend WithEvents SprShowUOM As FarPoint.Win.Spread.FpSpread
    Friend WithEvents SprShowUOM_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents PnlProductUOM As DevExpress.XtraEditors.PanelControl
    Friend WithEvents GrpProductUOM As DevExpress.XtraEditors.GroupControl
    Friend WithEvents GrpDefaultUOM As DevExpress.XtraEditors.GroupControl
    Friend WithEvents sprDefaultUOM As FarPoint.Win.Spread.FpSpread
    Friend WithEvents sprDefaultUOM_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents GroupControl3 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents CboPriceUOM As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents lblPriceUOM As System.Windows.Forms.Label
    Friend WithEvents SprUOM As FarPoint.Win.Spread.FpSpread
    Friend WithEvents SprUOM_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents CboStockUOM As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents lblStockUOM As System.Windows.Forms.Label
    Friend WithEvents CboUOM As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents lblUOM As System.Windows.Forms.Label
    Friend WithEvents CboSingleUOM As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents lblSingleUOM As System.Windows.Forms.Label
    Friend WithEvents GroupControl2 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents SprTax As FarPoint.Win.Spread.FpSpread
    Friend WithEvents SprTax_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents btnUpdate As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents lblProduct As System.Windows.Forms.Label
    Friend WithEvents lblProductName As System.Windows.Forms.Label

    ''' <summary>
    ''' FormMode starts at 1 and is public, so a caller can change it after construction.
    ''' </summary>
    Public FormMode As Integer = 1
    Dim DevMessageBox As DevExpress.XtraEditors.XtraMessageBox
    Dim LoadPUOM As Hashtable
    Dim con As IDbConnection
    Dim trans As IDbTransaction
    ''' <summary>
    ''' Shared, so a single value is common to every instance of the form and can be set without
    ''' creating one.
    ''' </summary>
    Public Shared Productcode As Integer
    Dim Item, Item1 As NameValuePair
    Dim StockUOM, PriceUOM, DPurchaseUOM, DSalesUOM, ReportingUOM As Integer
    Dim RowInc As Integer
    Dim eve As Global.Fennoren.DShopaid.Data4Sql.EventLog
    Dim numcell As FarPoint.Win.Spread.CellType.NumberCellType
    Dim u As New Util

    ''' <summary>
    ''' InitializeComponent must run before anything touches the WithEvents fields, since until then
    ''' they are Nothing and their handlers are not attached.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' components is released only on an explicit Dispose call, not during finalization, and
        ' only when the designer actually created the container.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call runs whether or not components exists, so the form's own handle and child
        ' controls are still released.
        MyBase.Dispose(disposing)
    End Sub

End Class
