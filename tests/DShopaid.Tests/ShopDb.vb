' Where the shop database (db/dshopaid.sql) that ./run.sh starts is found: through the SQL Server
' stand-in on 127.0.0.1, as the shop program reaches it (Util.DataAccess.vb). DSHOP_DATASOURCE names
' another server ("127.0.0.1,14339", say).
Public Module ShopDb
    Public Function Open() As SqlConnection
        Dim con As New SqlConnection("data source=" & If(Environment.GetEnvironmentVariable("DSHOP_DATASOURCE"), "127.0.0.1") &
            "; user id=sa; password=" & If(Environment.GetEnvironmentVariable("DSHOP_SA_PASSWORD"), "YOUR_PASSWORD") &
            "; initial catalog=DShopaid; MultipleActiveResultSets=True; Pooling=false")
        con.Open()
        Return con
    End Function

    Public Function Run(con As SqlConnection, sql As String, ParamArray values() As Object) As Integer
        Using cmd As New SqlCommand(sql, con)
            For i = 0 To values.Length - 1
                cmd.Parameters.AddWithValue("@p" & i, values(i))
            Next
            Return cmd.ExecuteNonQuery()
        End Using
    End Function

    ' A key no other run uses, so tests can run against a database that keeps its rows.
    Public Function NewCode() As Integer
        Return 100000000 + New Random().Next(0, 900000000)
    End Function
End Module
