Imports FarPoint.Win.Spread

' Remarks, shortcut help, alert pop-up: each through the code that opens it.
<Collection("Shop")>
Public Class SmallDialogTests

    <Fact>
    Public Sub AcceptRemarksReturnsTheRemarkTyped()
        Shop.SignIn()
        Shop.WhenShown(Of Remarks)(Sub(f)
                                       Shop.Find(Of Control)(f, "TxtRemarks").Text = "  damaged strip returned  "
                                       Shop.Click(f, "btnOk")
                                   End Sub)
        Dim remark = Shop.OnUi(Function() Util.AcceptRemarks())
        Assert.Equal("damaged strip returned", remark)
        Assert.False(Util.RemarksCancelled)
        Assert.Empty(Shop.Messages())
    End Sub

    <Fact>
    Public Sub ShortcutHelpListsTheModuleKeysForTheRole()
        Shop.SignIn()
        Dim rows = Shop.OnUi(Function()
                                 Dim f As New ShortcutHelp With {.ModuleID = 0}
                                 f.Show()
                                 Dim sheet = Shop.Find(Of FpSpread)(f, "SprShortcut").ActiveSheet
                                 Dim r As New List(Of String)
                                 For i = 0 To sheet.RowCount - 1
                                     r.Add(sheet.Cells(i, 0).Text & "=" & sheet.Cells(i, 1).Text)
                                 Next
                                 f.Dispose()
                                 Return r
                             End Function)
        Assert.Contains("CTRL+S=Save Grid Layout", rows)
        Assert.Contains("F4=Show Drop Down List", rows)
        ' one location only ("Allow Multiple Location" off): the main location key is not listed
        Assert.DoesNotContain(rows, Function(r) r.EndsWith("=Change Main Location Of Purchase"))
    End Sub

    <Fact>
    Public Sub AlertMessageKeepsTheAnswer()
        Shop.SignIn()
        Shop.WhenShown(Of AlertMessage)(Sub(f) Shop.Click(f, "btnOK"))
        Dim title = Shop.OnUi(Function()
                                  AlertMessage.LoadOrCancel = False
                                  Dim f As New AlertMessage
                                  f.ShowDialog()
                                  Return f.Text
                              End Function)
        Assert.True(AlertMessage.LoadOrCancel)
        Assert.Equal("Fennoren Pte Ltd(Shopaid.Net-RE)", title)
    End Sub
End Class

' The fonts a user chose (Theme.xml in the program's folder) shown in CustomFontDialog and given
' back on OK.
<Collection("Shop")>
Public Class FontDialogTests

    <Fact>
    Public Sub CustomFontDialogGivesTheUsersFonts()
        Shop.SignIn()
        Shop.WhenShown(Of CustomFontDialog)(Sub(f) Shop.Click(f, "Btnok"))
        Dim chosen = Shop.OnUi(Function()
                                   Dim f As New CustomFontDialog
                                   f.ShowDialog()
                                   Return New Object() {f.Tag, f.AppFont, f.MenuFont}
                               End Function)
        Assert.Equal(1, CInt(chosen(0)))
        Dim app = CType(chosen(1), Drawing.Font), menu = CType(chosen(2), Drawing.Font)
        Assert.Equal("DejaVu Sans", app.Name)
        Assert.Equal(9.0F, app.Size)
        Assert.Equal(Drawing.FontStyle.Italic, app.Style)
        Assert.Equal("DejaVu Serif", menu.Name)
        Assert.Equal(8.0F, menu.Size)
        Assert.Equal(Drawing.FontStyle.Regular, menu.Style)
    End Sub

    ' A first run, before any Theme.xml is written: the dialog still lists the fonts and gives
    ' the chosen ones back.
    <Fact>
    Public Sub CustomFontDialogWorksWithoutATheme()
        Shop.SignIn()
        Shop.WhenShown(Of CustomFontDialog)(Sub(f)
                                                Shop.Click(f, "Btnok")
                                                If f.Visible Then Shop.Click(f, "btnCancel")
                                            End Sub)
        Dim chosen = Shop.OnUi(Function()
                                   Environment.CurrentDirectory = IO.Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath(), "shop" & Shop.NewCode())).FullName
                                   Try
                                       Dim f As New CustomFontDialog
                                       f.ShowDialog()
                                       Return New Object() {f.Tag, f.AppFont}
                                   Finally
                                       Environment.CurrentDirectory = Util.AppPath
                                   End Try
                               End Function)
        Assert.Equal(1, CInt(chosen(0)))
        Assert.NotNull(chosen(1))
        Assert.Empty(Shop.Messages())
    End Sub
End Class
