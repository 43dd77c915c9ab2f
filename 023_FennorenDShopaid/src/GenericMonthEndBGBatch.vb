' Base of 025's MonthEndBGBatch, written from its callers (the 025 class and the code that uses it)
' after the pattern of the other Generic* row classes:
' a row of the MonthEndBGBatches table: the columns of GenericMonthEndBatch.

<Serializable()> _
Public MustInherit Class GenericMonthEndBGBatch
    Inherits GenericMonthEndBatch

    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Table = "MonthEndBGBatches"
    End Sub

    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Table = "MonthEndBGBatches"
    End Sub

End Class
