' Base of 025's FACostCentre, written from its callers (the 025 class and the code that uses it)
' after the pattern of the other Generic* row classes:
' a row of the FACostCentre table (no caller reads or sets a column of it).

<Serializable()> _
Public MustInherit Class GenericFACostCentre
    Inherits Fennoren.GenericWrapper

    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
    End Sub

    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Table = "FACostCentre"
    End Sub

    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Table = "FACostCentre"
    End Sub

End Class
