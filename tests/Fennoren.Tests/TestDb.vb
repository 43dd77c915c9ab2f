' Where the databases that ./run.sh test starts are found.
Public Module TestDb
    Public ReadOnly Property MySqlConnectionString As String
        Get
            Return If(Environment.GetEnvironmentVariable("DSHOP_MYSQL"), "Server=127.0.0.1;Port=" & If(Environment.GetEnvironmentVariable("DB_PORT"), "3306") & ";User Id=sa;Password=YOUR_PASSWORD;SslMode=None;AllowPublicKeyRetrieval=true")
        End Get
    End Property
End Module
