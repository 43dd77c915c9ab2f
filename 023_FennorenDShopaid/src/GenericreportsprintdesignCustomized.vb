' Base of 025's reportsprintdesignCustomized, written from its callers (the 025 class and the code that uses it)
' after the pattern of the other Generic* row classes:
' a row of the reportsprintdesignCustomized table: the columns of Genericreportsprintdesign.

<Serializable()> _
Public MustInherit Class GenericreportsprintdesignCustomized
    Inherits Genericreportsprintdesign

    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Table = "reportsprintdesignCustomized"
    End Sub

    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Table = "reportsprintdesignCustomized"
    End Sub

End Class
