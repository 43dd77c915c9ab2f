' A parameterless exception that passes a fixed message to
' PNetManufacturerwiseStockAndSaleException.
#Region " NoCurrentPNetManufacturerwiseStockAndSaleException "

<Serializable()> _
Public Class NoCurrentPNetManufacturerwiseStockAndSaleException
     Inherits PNetManufacturerwiseStockAndSaleException

    Public Sub New()
        MyBase.New("No Current PNetManufacturerwiseStockAndSale")
    End Sub

End Class

#End Region
