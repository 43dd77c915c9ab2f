' Base of 025's reportssprintsettingsCustomized, written from its callers (the 025 class and the code that uses it)
' after the pattern of the other Generic* row classes:
' a row of the reportssprintsettingsCustomized table: the columns of Genericreportssprintsetting.

<Serializable()> _
Public MustInherit Class GenericreportssprintsettingsCustomized
    Inherits Genericreportssprintsetting

    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Table = "reportssprintsettingsCustomized"
    End Sub

    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Table = "reportssprintsettingsCustomized"
    End Sub

End Class
