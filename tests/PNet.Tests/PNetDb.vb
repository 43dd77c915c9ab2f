Imports Fennoren
Imports System.Data.Common

' Where the pharmacy-network database (db/pnet.sql) that ./run.sh starts is found: through the
' SQL Server stand-in on 127.0.0.1 (port SQL_PORT, 1433 when unset), as the web site reaches it. PNET_PROVIDER=MYSQL with a
' MySQL connection string in PNET_CONNECTION goes to MariaDB directly instead.
Public Module PNetDb
    Public Function Open() As DbConnection
        Dim cs As String = If(Environment.GetEnvironmentVariable("PNET_CONNECTION"),
            "Data Source=127.0.0.1," & If(Environment.GetEnvironmentVariable("SQL_PORT"), "1433") & ";Initial Catalog=PharmaNet;User ID=sa;Pooling=false;Password=" &
            If(Environment.GetEnvironmentVariable("DSHOP_SA_PASSWORD"), "YOUR_PASSWORD"))
        Dim con As DbConnection
        If String.Equals(Environment.GetEnvironmentVariable("PNET_PROVIDER"), "MYSQL", StringComparison.OrdinalIgnoreCase) Then
            con = New MySql.Data.MySqlClient.MySqlConnection(cs)
        Else
            con = New SqlClient.SqlConnection(cs)
        End If
        con.Open()
        Return con
    End Function

    ' A code no other run uses, so tests can run against a database that keeps its rows.
    Public Function NewCode(prefix As String) As String
        Return prefix & Guid.NewGuid().ToString("N").Substring(0, 10).ToUpperInvariant()
    End Function

    Public Function NewNumber() As Integer
        Return 100000000 + New Random().Next(0, 900000000)
    End Function

    ' Removes what a test left behind.
    Public Sub Remove(con As DbConnection, table As String, column As String, value As Object)
        Dim cmd = Factory.CreateCommand(con)
        cmd.Connection = con
        cmd.CommandText = "DELETE FROM " & table & " WHERE " & column & " = " & Factory.GetParamChar(con) & "v"
        cmd.Parameters.Add(Factory.CreateParameter(con, "v", value))
        cmd.ExecuteNonQuery()
    End Sub
End Module
