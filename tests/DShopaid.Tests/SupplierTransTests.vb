Imports Fennoren.DShopaid.Data4Sql

' A supplier's monthly figures (SupplierTrans), on the shop database.
Public Class SupplierTransTests

    ' A back-dated change of a bill's value reaches the supplier's months from the bill's month
    ' on, also where the program runs with month-first dates.
    <Fact>
    Public Sub BillChangeReachesTheMonthsUnderMonthFirstDates()
        Dim sup = "S" & ShopDb.NewCode()
        ' The culture is saved here and restored twice, once after the update and once in Finally,
        ' so a failed assertion cannot leave en-US on the test thread for later tests.
        Dim culture = Threading.Thread.CurrentThread.CurrentCulture
        Using con = ShopDb.Open()
            Try
                For Each m In {3, 4}
                    ' Two months, March and April 2026, each open and close at 100 with no pending
                    ' invoices.
                    ShopDb.Run(con, "INSERT INTO SupplierTrans (Suppliercode, MonthOfStatistics, Openingbalance, Closingbalance, NoOfPendingInvoices) VALUES (@p0, @p1, 100, 100, 0)", sup, New Date(2026, m, 1))
                Next
                ' The thread is switched to month-first dates only after the inserts, which pass
                ' their dates as parameters, so only the update runs under en-US.
                Threading.Thread.CurrentThread.CurrentCulture = Globalization.CultureInfo.GetCultureInfo("en-US")
                Using tr = con.BeginTransaction()
                    SupplierTrans.UpdateClosingBalance(sup, "GB9", New Date(2026, 3, 20), New Date(2026, 4, 1), 50, 1, con, tr)
                    tr.Commit()
                End Using
                Threading.Thread.CurrentThread.CurrentCulture = culture
                Dim found As New List(Of Double)
                ' The rows are ordered by MonthOfStatistics, so found holds March's three figures
                ' and then April's.
                Using cmd As New SqlCommand("SELECT Openingbalance, Closingbalance, NoOfPendingInvoices FROM SupplierTrans WHERE Suppliercode = '" & sup & "' ORDER BY MonthOfStatistics", con), rd = cmd.ExecuteReader()
                    While rd.Read()
                        found.AddRange({rd.GetDouble(0), rd.GetDouble(1), CDbl(rd.GetValue(2))})
                    End While
                End Using
                ' The 50 raises March's closing from 100 to 150 and carries into April's opening,
                ' giving 150, while April's closing stays 100, and each month counts one pending
                ' invoice.
                Assert.Equal({100.0, 150.0, 1.0, 150.0, 100.0, 1.0}, found)
            Finally
                Threading.Thread.CurrentThread.CurrentCulture = culture
                ShopDb.Run(con, "DELETE FROM SupplierTrans WHERE Suppliercode = @p0", sup)
            End Try
        End Using
    End Sub

End Class
