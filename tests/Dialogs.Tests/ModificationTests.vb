Imports FarPoint.Win.Spread

' A master's modification shown field by field (Util.DsiplayModifiedInformation, ModificationDisplay):
' each field by its master setting (text, yes/no, looked-up name), the summary left on the control.
<Collection("Shop")>
Public Class ModificationTests

    <Fact>
    Public Sub ModifiedCustomerFieldsAreShownByTheirSettings()
        Shop.SignIn()
        ' Two consecutive fresh codes keep these Area rows apart from rows that earlier runs left
        ' in the shop database.
        Dim north = Shop.NewCode(), south = north + 1
        Shop.Exec("INSERT INTO Area (Areacode, Description, isActive) VALUES (@p0, 'North Zone', 1), (@p1, 'South Zone', 1)", north, south)
        ' Before and after differ in three fields, and Phone is the same in both, so the display
        ' is expected to list exactly three rows; Areacode holds the code as text, and the display
        ' is expected to show the area's description instead.
        Dim before As New Hashtable From {{"Customername", "Ravi"}, {"Areacode", CStr(north)}, {"isActive", "True"}, {"Phone", "044 1234"}}
        Dim after As New Hashtable From {{"Customername", "Ravi Kumar"}, {"Areacode", CStr(south)}, {"isActive", "False"}, {"Phone", "044 1234"}}
        Dim shown As New List(Of String)
        ' This is registered before the dialog opens. It reads the field, old and new columns of
        ' each row, then clicks Btnok so the modal display closes and DsiplayModifiedInformation
        ' can return.
        Shop.WhenShown(Of ModificationDisplay)(
            Sub(f)
                Dim sheet = Shop.Find(Of FpSpread)(f, "SprInformation").ActiveSheet
                For i = 0 To sheet.RowCount - 1
                    shown.Add(sheet.Cells(i, 0).Text & ": " & sheet.Cells(i, 1).Text & " -> " & sheet.Cells(i, 2).Text)
                Next
                Shop.Click(f, "Btnok")
            End Sub)
        ' The owner form and text box are built on the program's thread, and the summary is read
        ' from the box's Tag.
        Dim summary = Shop.OnUi(Function()
                                    Dim owner As New DevExpress.XtraEditors.XtraForm
                                    Dim name As New TextBox
                                    owner.Controls.Add(name)
                                    Util.DsiplayModifiedInformation(owner, name, before, after, 1)
                                    Return CStr(name.Tag)
                                End Function)
        Assert.Equal(3, shown.Count)
        Assert.Contains("Customername: Ravi -> Ravi Kumar", shown)
        Assert.Contains("Areacode: North Zone -> South Zone", shown)
        Assert.Contains("isActive: Yes -> No", shown)
        ' Each summary entry is expected as field-old:new followed by a semicolon.
        Assert.Contains("Areacode-North Zone:South Zone;", summary)
        Assert.Empty(Shop.Messages())
    End Sub
End Class
