Imports Fennoren.DShopaid.Data4Sql
Imports Fennoren.Win.DShopaid.Helper

' "New Customer" in the main window reads the licence rows first; the new customer screen
' (CustomerNew) saves a customer with its month's statistics row.
<Collection("Shop")>
Public Class CustomerTests

    ' The screen as "New Customer" opens it after the licence check: signed in as the main window's
    ' start leaves it, a child of the main window.
    Private Shared Function Open() As CustomerNew
        ' The sign-in user is the one later expected in the saved customer's CreatedbyUser.
        Shop.SignIn("shopuser")
        Dim f As CustomerNew = Nothing
        ' The form is built and shown on the program's thread, and the captured f is returned once
        ' OnUi comes back.
        Shop.OnUi(Sub()
                      f = New CustomerNew
                      f.MdiParent = Shop.Main
                      f.Show()
                  End Sub)
        Return f
    End Function

    Private Shared Sub Type(f As Form, name As String, text As String)
        ' Find goes by the designer's names, so each name used here must match a control or a
        ' member of the form.
        Shop.Find(Of TextBox)(f, name).Text = text
    End Sub

    <Fact>
    Public Sub NewCustomerStopsAtTheLicenceRowsAndTheScreenSavesACustomer()
        ' The main window's start points the program at dbserver.example (MDIForm_Load).
        Shop.OnUi(Sub() Util.ServerIP = "dbserver.example")
        ' With no licence rows, the click ends in a single message box and no screen.
        Shop.OnUi(Sub() Shop.MenuItem("New Customer").PerformClick())
        Shop.Settle()
        Dim refused = Shop.Messages()
        Assert.Single(refused)
        ' The refusal's text is the missing-row error.
        Assert.Contains("There is no row at position 11", refused(0))
        Assert.Empty(Shop.OnUi(Function() Shop.Main.MdiChildren.OfType(Of CustomerNew)().ToList()))

        ' The screen is then opened directly, as the menu item would open it after a passing
        ' check.
        Dim f = Open()
        ' A random suffix keeps the name unique, because the database keeps rows between runs.
        Dim name = "Asha Menon " & Guid.NewGuid().ToString("N").Substring(0, 6)
        ' Typing, saving and reading the result label happen in one call on the program's thread,
        ' so the label read is the one the save left.
        Dim saved = Shop.OnUi(Function()
                                  Type(f, "txtName", name)
                                  Type(f, "txtAddress1", "12 Lake Road")
                                  Type(f, "txtAddress2", "Thevara")
                                  Type(f, "txtCity", "Kochi")
                                  Type(f, "txtPinCode", "682013")
                                  Type(f, "txtMobile", "9847012345")
                                  Dim birth = Shop.Find(Of DateTimePicker)(f, "dtpDateOfBirth")
                                  birth.Value = New Date(1985, 3, 9)
                                  ' Checked is set as well, as a user ticking the picker's box
                                  ' would.
                                  birth.Checked = True
                                  Shop.Find(Of Button)(f, "btnSave").PerformClick()
                                  Return Shop.Find(Of Control)(f, "lblCode").Text
                              End Function)

        Assert.Empty(Shop.Messages())
        Assert.StartsWith("Customer " & name & " saved with code ", saved)
        ' The code is the label's last word, so "... saved with code 1234" gives 1234.
        Dim code = CInt(saved.Substring(saved.LastIndexOf(" "c) + 1))
        Assert.Equal("", Shop.OnUi(Function() Shop.Find(Of TextBox)(f, "txtName").Text))  ' ready for the next
        Using con = Shop.Db()
            Dim c As New Customer("Customercode=" & code, con)
            Assert.Equal(name, c.Customername)
            Assert.Equal("12 Lake Road", c.Address1)
            ' The city lands in Address3, and the second address line is not checked.
            Assert.Equal("Kochi", c.Address3)
            Assert.Equal("682013", c.Pincode)
            Assert.Equal("9847012345", c.CPPhone)
            Assert.Equal(New Date(1985, 3, 9), c.Dateofbirth)
            Assert.Equal("shopuser", c.CreatedbyUser)
            Assert.True(c.isActive)
            ' This is the first of this month, so on the 17th AddDays(-16) gives the 1st, and the
            ' statistics row is looked up by that date.
            Dim month = DateTime.Today.AddDays(1 - DateTime.Today.Day)
            Assert.Equal(code, New CustomerTrans("Customercode=" & code & " AND MonthOfStatistics='" & month.ToString("yyyy-MM-dd") & "'", con).Customercode)
        End Using
        ' The screen also leaves the new customer in Util.NewCustInfo.
        Assert.Equal(code, Util.NewCustInfo.CustomerCode)
        Assert.Equal(name, Util.NewCustInfo.CustomerName)
    End Sub

    <Fact>
    Public Sub CustomerWithoutNameIsRefused()
        Dim f = Open()
        Dim before = CInt(Shop.Scalar("SELECT COUNT(*) FROM Customers"))

        Shop.OnUi(Sub()
                      ' A name of blanks only counts as no name.
                      Type(f, "txtName", "  ")
                      Type(f, "txtAddress1", "12 Lake Road")
                      Shop.Find(Of Button)(f, "btnSave").PerformClick()
                  End Sub)
        ' Settle lets the message box be shown and answered before Messages reads it.
        Shop.Settle()

        Assert.Equal(New String() {"Enter the Customer Name"}, Shop.Messages())
        ' An unchanged count shows that the refusal wrote no customer.
        Assert.Equal(before, CInt(Shop.Scalar("SELECT COUNT(*) FROM Customers")))
        ' The typed address stays on the screen, which is not cleared.
        Assert.Equal("12 Lake Road", Shop.OnUi(Function() Shop.Find(Of TextBox)(f, "txtAddress1").Text))
    End Sub

End Class
