' Base of 025's BGBatch, written from its callers (the 025 class and the code that uses it)
' after the pattern of the other Generic* row classes:
' a row of the BGBatches table: the columns of GenericBatch.

<Serializable()> _
Public MustInherit Class GenericBGBatch
    Inherits GenericBatch

    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Table = "BGBatches"
    End Sub

    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Table = "BGBatches"
    End Sub

End Class
