Imports Fennoren.DShopaid.Data4Sql

' The month-end rows of the divisions (025 Division, DivisionTrans), on the shop database.
Public Class DivisionTransTests

    ' A month's division rows are made for that month and found again on a machine whose date
    ' separator is not a slash.
    <Fact>
    Public Sub MonthTransKeepsItsMonthUnderADotCulture()
        Dim div = "DV" & ShopDb.NewCode(), month = New Date(2026, 3, 1)
        Dim culture = Threading.Thread.CurrentThread.CurrentCulture
        Using con = ShopDb.Open()
            Try
                ShopDb.Run(con, "INSERT INTO Divisions (DivisionCode, Manufacturercode) VALUES (@p0, 'M1')", div)
                Threading.Thread.CurrentThread.CurrentCulture = Globalization.CultureInfo.GetCultureInfo("de-DE")
                Division.CreateDivisionTrans(month, con, Nothing, "DivisionCode = '" & div & "'")
                Dim found = DivisionTrans.IsMonthTransExists(month, con, Nothing, "DivisionCode = '" & div & "'")
                Threading.Thread.CurrentThread.CurrentCulture = culture
                Using cmd As New SqlCommand("SELECT COUNT(*) FROM DivisionTrans WHERE DivisionCode = @p0 AND MonthOfStatistics = @p1", con)
                    cmd.Parameters.AddWithValue("@p0", div)
                    cmd.Parameters.AddWithValue("@p1", month)
                    Assert.Equal(1L, CLng(cmd.ExecuteScalar()))
                End Using
                Assert.True(found)
            Finally
                Threading.Thread.CurrentThread.CurrentCulture = culture
                ShopDb.Run(con, "DELETE FROM DivisionTrans WHERE DivisionCode = @p0", div)
                ShopDb.Run(con, "DELETE FROM Divisions WHERE DivisionCode = @p0", div)
            End Try
        End Using
    End Sub
End Class
