Imports FarPoint.Win.Spread

' The last bill number of the series ticked in UpdateNumberseriesNew is noted and set back to 0,
' inside the caller's transaction (as the month end at year end opens it); and the number-series
' helpers of Util (Util.UpdateNumberSeries.vb).
<Collection("Shop")>
Public Class NumberSeriesTests

    <Fact>
    Public Sub TickedSeriesIsResetAndNoted()
        Shop.SignIn()
        ' A fresh series name keeps this series apart from the shop's own series and from other
        ' runs.
        Dim series = "T" & Shop.NewCode()
        Shop.Exec("INSERT INTO NumberSeries (SeriesName, SeriesDescription, IsActive) VALUES (@p0, @p1, 1)", series, "Test counter " & series)
        ' The series is on two terminals, at 57 and 12. After processing, both must be 0 (sum 0),
        ' and 57 is the number expected to be noted in ResetNumber for shopuser.
        Shop.Exec("INSERT INTO NumberSeries4Terminal (TerminalNo, SeriesName, LastBillNo) VALUES (1, @p0, 57), (2, @p0, 12)", series)
        Shop.WhenShown(Of UpdateNumberseriesNew)(
            Sub(f)
                ' Only the row whose column 3 holds the test's series is ticked in column 0; every
                ' other series is left as it is.
                Dim sheet = Shop.Find(Of FpSpread)(f, "sprSeries").ActiveSheet
                For i = 0 To sheet.RowCount - 1
                    If sheet.Cells(i, 3).Text = series Then sheet.Cells(i, 0).Value = 1
                Next
                Shop.Click(f, "btnProcess")
            End Sub)
        ' The form gets an open connection and transaction as its caller would. Commit runs only
        ' after ShowDialog returns, so the reset and note reach the separate connections that
        ' Scalar opens only once committed. The wait is capped at 30 seconds.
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
        ' The EventLog description is expected to quote the series name in single quotes, which is
        ' what the LIKE pattern matches.
        Assert.Equal(1L, Convert.ToInt64(Shop.Scalar("SELECT COUNT(*) FROM EventLog WHERE Description LIKE @p0", "%'" & series & "'%")))
    End Sub

    ' Util.UpdateFree tags the free line (the one after its main line) of a receipt whose header is
    ' marked updated; the lines of another receipt stay as they are.
    <Fact>
    Public Sub FreeLineOfAnUpdatedReceiptIsTaggedAlone()
        ' Table names carry a fresh code, so each run makes its own tables and the Finally block
        ' drops just these.
        Dim code = Shop.NewCode(), hdr = "FreeHdr" & code, det = "FreeDet" & code, lines = "FreeLines" & code
        ' The header, detail and line rows all share one fixed date, so rows of one receipt match
        ' on both number and date.
        Dim day = #5/6/2026#
        Try
            Shop.Exec("CREATE TABLE " & hdr & " (GrnNo INT, GrnDate DATETIME, IsUpdated INT)")
            Shop.Exec("CREATE TABLE " & det & " (GrnNo INT, GrnDate DATETIME)")
            Shop.Exec("CREATE TABLE " & lines & " (Id INT, GrnNo INT, GrnDate DATETIME, ProductCode INT, FreeTag INT, FreeProductCode INT, FreeProductGroupID INT)")
            ' Receipt 1 is marked updated and receipt 2 is not; the detail table holds receipt 1
            ' only.
            Shop.Exec("INSERT INTO " & hdr & " VALUES (1, @p0, 1), (2, @p0, 0)", day)
            Shop.Exec("INSERT INTO " & det & " VALUES (1, @p0)", day)
            Shop.Exec("INSERT INTO " & lines & " (Id, GrnNo, GrnDate, ProductCode) VALUES (1, 1, @p0, 11), (2, 1, @p0, 12), (3, 2, @p0, 13), (4, 2, @p0, 14)", day)
            Using con = Shop.Db()
                Util.UpdateFree(con, hdr, det, lines, "GrnNo|GrnNo", "GrnDate|GrnDate", "Qty", "FreeQty")
            End Using
            ' The main line is expected to take the next line's product (12) as FreeProductCode,
            ' with group 2, the Id of the free line.
            Assert.Equal(1L, Convert.ToInt64(Shop.Scalar("SELECT COUNT(*) FROM " & lines & " WHERE Id = 1 AND FreeProductCode = 12 AND FreeProductGroupID = 2")))
            Assert.Equal(1L, Convert.ToInt64(Shop.Scalar("SELECT COUNT(*) FROM " & lines & " WHERE Id = 2 AND FreeTag = 1 AND FreeProductGroupID = 2")))
            Assert.Equal(0L, Convert.ToInt64(Shop.Scalar("SELECT COUNT(*) FROM " & lines & " WHERE GrnNo = 2 AND (FreeTag IS NOT NULL OR FreeProductGroupID IS NOT NULL)")))
        Finally
            ' IF EXISTS lets the cleanup run even when a CREATE failed partway.
            For Each t In {hdr, det, lines}
                Shop.Exec("DROP TABLE IF EXISTS " & t)
            Next
        End Try
    End Sub
End Class
