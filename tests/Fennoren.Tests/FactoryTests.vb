Imports System.Data.Common
Imports MySql.Data.MySqlClient
Imports Xunit

Public Class FactoryTests

    Public Shared Function Connections() As IEnumerable(Of Object())
        Return New List(Of Object()) From {
            New Object() {New SqlClient.SqlConnection(), GetType(SqlClient.SqlCommand), GetType(SqlClient.SqlDataAdapter), GetType(SqlClient.SqlParameter), "@"},
            New Object() {New MySqlConnection(), GetType(MySqlCommand), GetType(MySqlDataAdapter), GetType(MySqlParameter), "?"},
            New Object() {New OracleClient.OracleConnection(), GetType(OracleClient.OracleCommand), GetType(OracleClient.OracleDataAdapter), GetType(OracleClient.OracleParameter), ":"},
            New Object() {New Odbc.OdbcConnection(), GetType(Odbc.OdbcCommand), GetType(Odbc.OdbcDataAdapter), GetType(Odbc.OdbcParameter), "@"}}
    End Function

    ' Mono has no OleDb provider, so its branch cannot be built here.
    <Theory>
    <MemberData(NameOf(Connections))>
    Public Sub PicksTheProviderOfTheConnection(con As DbConnection, commandType As Type, adapterType As Type, parameterType As Type, paramChar As String)
        Dim cmd = Factory.CreateCommand(con)
        Assert.IsType(commandType, cmd)
        Assert.IsType(adapterType, Factory.CreateAdapter(cmd))
        Dim p = Factory.CreateParameter(con, "Code", 5)
        Assert.IsType(parameterType, p)
        Assert.Equal(paramChar, Factory.GetParamChar(con))
        Assert.Equal(paramChar & "Code", p.ParameterName)
        Assert.Equal(40, Factory.CreateParameter(con, "Name", "x", 40).Size)
    End Sub

    <Fact>
    Public Sub CommandFromFactoryRunsOnMariaDB()
        Using con As New MySqlConnection(TestDb.MySqlConnectionString)
            con.Open()
            Dim cmd = Factory.CreateCommand(con)
            cmd.Connection = con
            cmd.CommandText = "SELECT " & Factory.GetParamChar(con) & "a + 1"
            cmd.Parameters.Add(Factory.CreateParameter(con, "a", 41))
            Assert.Equal(42L, Convert.ToInt64(cmd.ExecuteScalar()))
        End Using
    End Sub

End Class
