Imports FarPoint.Win.Spread

' The last bill number of the series ticked in UpdateNumberseriesNew is noted and set back to 0,
' inside the caller's transaction (as the month end at year end opens it).
<Collection("Shop")>
Public Class NumberSeriesTests

    <Fact>
    Public Sub TickedSeriesIsResetAndNoted()
        Shop.SignIn()
        Dim series = "T" & Shop.NewCode()
        Shop.Exec("INSERT INTO NumberSeries (SeriesName, SeriesDescription, IsActive) VALUES (@p0, @p1, 1)", series, "Test counter " & series)
        Shop.Exec("INSERT INTO NumberSeries4Terminal (TerminalNo, SeriesName, LastBillNo) VALUES (1, @p0, 57), (2, @p0, 12)", series)
        Shop.WhenShown(Of UpdateNumberseriesNew)(
            Sub(f)
                Dim sheet = Shop.Find(Of FpSpread)(f, "sprSeries").ActiveSheet
                For i = 0 To sheet.RowCount - 1
                    If sheet.Cells(i, 3).Text = series Then sheet.Cells(i, 0).Value = 1
                Next
                Shop.Click(f, "btnProcess")
            End Sub)
        Shop.OnUi(Sub()
                      Dim con = Util.GetConnection()
                      con.Open()
                      Dim tr = con.BeginTransaction()
                      Dim f As New UpdateNumberseriesNew With {.Transcon = con, .Trans = tr, .UpdForTempSave = 0}
                      f.ShowDialog()
                      tr.Commit()
                      con.Close()
                  End Sub, 30)
        Assert.Contains("Last Bill Number Updated Successfully.", Shop.Messages())
        Assert.Equal(0L, Convert.ToInt64(Shop.Scalar("SELECT SUM(LastBillNo) FROM NumberSeries4Terminal WHERE SeriesName = @p0", series)))
        Assert.Equal(57L, Convert.ToInt64(Shop.Scalar("SELECT LastBillNo FROM ResetNumber WHERE SeriesName = @p0 AND UserName = 'shopuser'", series)))
        Assert.Equal(1L, Convert.ToInt64(Shop.Scalar("SELECT COUNT(*) FROM EventLog WHERE Description LIKE @p0", "%'" & series & "'%")))
    End Sub
End Class
