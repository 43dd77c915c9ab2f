' Base of 025's CPendingChequesforApproval, written from its callers (the 025 class and the code that uses it)
' after the pattern of the other Generic* row classes:
' a row of the CPendingChequesforApproval table: the columns of GenericCPendingCheque.

<Serializable()> _
Public MustInherit Class GenericCPendingChequesforApproval
    Inherits GenericCPendingCheque

    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Table = "CPendingChequesforApproval"
    End Sub

    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Table = "CPendingChequesforApproval"
    End Sub

End Class
