Imports Fennoren.Win.DShopaid.Helper

' The main window opens; its "new p" item connects to the shop database and reads the licence
' rows (Secure.GetOrgInformation) before it opens anything. The database holds no licence rows (none
' is made here), so the check refuses: the program stops at the licence rows and opens no form.
<Collection("Shop")>
Public Class StartTests

    <Fact>
    Public Sub MainWindowOpensAndNewPStopsAtTheLicenceRows()
        Assert.Equal("Fennoren Pte Ltd", Shop.OnUi(Function() Shop.Main.Text))

        Dim refused As Exception = Nothing
        Shop.OnUi(Sub()
                      Try
                          Shop.MenuItem("new p").PerformClick()
                      Catch ex As Exception
                          ' Handed on where the message loop hands the failure of a click handler.
                          refused = ex
                          Application.OnThreadException(ex)
                      End Try
                  End Sub)
        ' The failure leaves the click handler: no message box, the main window stays open.
        Assert.False(Shop.Main.IsDisposed)
        Shop.Settle()
        Assert.Empty(Shop.Messages())
        Assert.True(Shop.OnUi(Function() Shop.Main.Visible))

        Assert.Equal("dbserver.example", Util.ServerIP)
        Assert.Equal(ConnectionState.Open, Shop.OnUi(Function() Util.UserCon.State))
        Assert.Equal("DShopaid", Shop.OnUi(Function() Util.UserCon.Database))
        ' No package row (the 12th licence row): the licence information cannot be read.
        Assert.IsType(Of IndexOutOfRangeException)(refused)
        Assert.Contains("GetOrgInformation", refused.StackTrace)
        Assert.Empty(Shop.OnUi(Function() Shop.Main.MdiChildren.OfType(Of NewProduct)().ToList()))
    End Sub

    ' One licence row that does not pair up (a BufferObj row, no TypesTemp row, made here and
    ' removed after): the check answers InvalidLicense, and both items refuse and open no form.
    <Fact>
    Public Sub AnUnpairedLicenceRowIsRefusedByBothItems()
        Dim before = Shop.OnUi(Function() Shop.Main.MdiChildren.Length)
        Shop.Scalar("INSERT INTO BufferObj VALUES (@p0)", "QRST")
        Try
            Shop.OnUi(Sub() Shop.MenuItem("new p").PerformClick())
            Shop.OnUi(Sub() Shop.MenuItem("New Customer").PerformClick())
            Shop.Settle()

            Assert.Equal(Enumerable.Repeat("The licence is not valid or has expired.", 2), Shop.Messages())
            Assert.Equal(before, Shop.OnUi(Function() Shop.Main.MdiChildren.Length))
        Finally
            Shop.Scalar("DELETE FROM BufferObj WHERE Info = @p0", "QRST")
        End Try
    End Sub

End Class
