' Declares a report class whose constructor only calls InitializeComponent to set up its
' components.
Imports DevExpress.XtraReports.UI
Public Class RStockAndSalesStatementReport

    Public Sub New()
        InitializeComponent()
    End Sub

End Class
