Imports Fennoren.Win.DShopaid.Helper

' D1: the main window opens; its "new p" item connects to the shop database and reads the licence
' rows (Secure.GetOrgInformation) before it opens anything. The database holds no licence rows (none
' is made here), so the check refuses: the program stops at the licence rows and opens no form.
<Collection("Shop")>
Public Class StartTests

    <Fact>
    Public Sub MainWindowOpensAndNewPStopsAtTheLicenceRows()
        Assert.Equal("Fennoren Pte Ltd", Shop.OnUi(Function() Shop.Main.Text))

        Dim refused = Record.Exception(Sub() Shop.OnUi(Sub() Shop.MenuItem("new p").PerformClick()))

        Assert.Equal("dbserver.example", Util.ServerIP)
        Assert.Equal(ConnectionState.Open, Shop.OnUi(Function() Util.UserCon.State))
        Assert.Equal("DShopaid", Shop.OnUi(Function() Util.UserCon.Database))
        ' No package row (the 12th licence row): the licence information cannot be read.
        Assert.IsType(Of IndexOutOfRangeException)(refused)
        Assert.Contains("GetOrgInformation", refused.StackTrace)
        Assert.Empty(Shop.OnUi(Function() Shop.Main.MdiChildren.OfType(Of NewProduct)().ToList()))
    End Sub

End Class
