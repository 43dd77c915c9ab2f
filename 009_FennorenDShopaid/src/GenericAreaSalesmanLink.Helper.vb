Imports System.Data.SqlClient
Partial Public MustInherit Class GenericAreaSalesmanLink
End Class
