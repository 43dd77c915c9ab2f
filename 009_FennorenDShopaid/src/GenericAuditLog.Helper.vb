Imports System.Data.SqlClient
Partial Public MustInherit Class GenericAuditLog
End Class
