' Base of 025's DummyQuotationHeader, written from its callers (the 025 class and the code that uses it)
' after the pattern of the other Generic* row classes:
' a row of the DummyQuotationHeader table: the columns of GenericQuotationHeader.

<Serializable()> _
Public MustInherit Class GenericDummyQuotationHeader
    Inherits GenericQuotationHeader

    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Table = "DummyQuotationHeader"
    End Sub

    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Table = "DummyQuotationHeader"
    End Sub

End Class
