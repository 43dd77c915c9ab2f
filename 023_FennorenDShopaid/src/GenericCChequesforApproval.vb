' Base of 025's CChequesforApproval, written from its callers (the 025 class and the code that uses it)
' after the pattern of the other Generic* row classes:
' a row of the CChequesforApproval table: the columns of GenericCCheque.

<Serializable()> _
Public MustInherit Class GenericCChequesforApproval
    Inherits GenericCCheque

    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Table = "CChequesforApproval"
    End Sub

    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Table = "CChequesforApproval"
    End Sub

End Class
