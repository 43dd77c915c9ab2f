Imports Fennoren

' The licence rows (BufferObj, paired in reverse order with TypesTemp) are checked, never passed.
Public Class LicenceTests

    ' Rows that do not pair up: one table holds a row the other lacks, or a pair differs
    ' (lengths differ, so the two unscrambled values cannot be equal).
    <Theory>
    <InlineData(New String() {"QRST"}, New String() {})>
    <InlineData(New String() {"QRST"}, New String() {"QRSTU"})>
    Public Sub LicenceRowsThatDoNotMatchAreRefused(buffer() As String, types() As String)
        Using con = ShopDb.Open()
            Try
                For Each v In buffer : ShopDb.Run(con, "INSERT INTO BufferObj VALUES (@p0)", v) : Next
                For Each v In types : ShopDb.Run(con, "INSERT INTO TypesTemp VALUES (@p0)", v) : Next
                Dim info = New Secure().GetOrgInformation(con)
                Assert.True(info.InvalidLicense)
                Assert.Null(info.OrgName)
                Assert.Null(info.LicNo)
            Finally
                For Each v In buffer : ShopDb.Run(con, "DELETE FROM BufferObj WHERE Info = @p0", v) : Next
                For Each v In types : ShopDb.Run(con, "DELETE FROM TypesTemp WHERE Info = @p0", v) : Next
            End Try
        End Using
    End Sub

End Class
