' Base of 025's DummyQuotationDetail, written from its callers (the 025 class and the code that uses it)
' after the pattern of the other Generic* row classes:
' a row of the DummyQuotationDetail table: the columns of GenericQuotationDetail.

<Serializable()> _
Public MustInherit Class GenericDummyQuotationDetail
    Inherits GenericQuotationDetail

    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Table = "DummyQuotationDetail"
    End Sub

    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Table = "DummyQuotationDetail"
    End Sub

End Class
