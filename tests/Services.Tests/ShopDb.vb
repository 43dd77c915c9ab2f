' The shop database (db/dshopaid.sql + db/dshopaid-services.sql) through the SQL Server stand-in on
' 127.0.0.1 (port SQL_PORT, 1433 when unset), as the shop program reaches it (Util.DataAccess.vb).
Public Module ShopDb
    Public ReadOnly Property DataSource As String
        Get
            Dim port = Environment.GetEnvironmentVariable("SQL_PORT")
            Return "127.0.0.1" & If(String.IsNullOrEmpty(port) OrElse port = "1433", "", "," & port)
        End Get
    End Property

    Public Function Open() As SqlConnection
        Dim con As New SqlConnection("data source=" & DataSource & "; user id=sa; password=" &
            If(Environment.GetEnvironmentVariable("DSHOP_SA_PASSWORD"), "YOUR_PASSWORD") &
            "; initial catalog=DShopaid; MultipleActiveResultSets=True; Pooling=false")
        con.Open()
        Return con
    End Function

    Public Function Run(con As IDbConnection, sql As String, ParamArray values() As Object) As Integer
        Using cmd As New SqlCommand(sql, CType(con, SqlConnection))
            For i = 0 To values.Length - 1
                cmd.Parameters.AddWithValue("@p" & i, values(i))
            Next
            Return cmd.ExecuteNonQuery()
        End Using
    End Function

    Public Function Scalar(con As IDbConnection, sql As String, ParamArray values() As Object) As Object
        Using cmd As New SqlCommand(sql, CType(con, SqlConnection))
            For i = 0 To values.Length - 1
                cmd.Parameters.AddWithValue("@p" & i, values(i))
            Next
            Return cmd.ExecuteScalar()
        End Using
    End Function

    ' A key no other run uses, so tests can run against a database that keeps its rows.
    Public Function NewCode() As Integer
        Return 100000000 + New Random(Guid.NewGuid().GetHashCode()).Next(0, 900000000)
    End Function
End Module

' The shop program's shared settings (024 Util) pointed at the test database, as the main window
' sets them at start: server, database, user and the open user connection.
Public Module Shop
    Private ReadOnly Gate As New Object()
    Private _con As IDbConnection

    Public Sub Start()
        ' The program reads dates back from "dd/MM/yy" text: it runs in a
        ' day-first culture.
        Dim gb = Globalization.CultureInfo.GetCultureInfo("en-GB")
        Globalization.CultureInfo.DefaultThreadCurrentCulture = gb
        Threading.Thread.CurrentThread.CurrentCulture = gb
        SyncLock Gate
            Fennoren.Win.DShopaid.Helper.Util.ServerIP = ShopDb.DataSource
            Fennoren.Win.DShopaid.Helper.Util.Database = "DShopaid"
            Fennoren.Win.DShopaid.Helper.Util.UserName = "tester"
            If _con Is Nothing Then _con = ShopDb.Open()
            Fennoren.Win.DShopaid.Helper.Util.UserCon = _con
        End SyncLock
    End Sub

    ' A tax code (local tax in percent) that the program's tax tables (Util1.DSTax) then hold.
    Public Sub NewTax(con As IDbConnection, code As Integer, local As Double)
        ShopDb.Run(con, "INSERT INTO Tax (Taxcode, Description, Centralsalestax, Localsalestax, Surcharge, Taxonmrp, InActive, Mrpinclusive, Taxmode, TaxApplicable, CESS, EffectiveTaxPercentage) " &
                   "VALUES (@p0, @p1, 0, @p2, 0, 0, 0, 0, 0, 1, 0, 0)", code, "VAT " & local, local)
        Fennoren.Util1.GetTaxInDataset(con)
    End Sub

    ' An option row (Optionparameter) set to a value for the test; Nothing removes it.
    Public Sub SetOption(con As IDbConnection, group As Integer, key As String, value As String)
        ShopDb.Run(con, "DELETE FROM Optionparameter WHERE Parameterkey = @p0", key)
        If value IsNot Nothing Then
            ShopDb.Run(con, "INSERT INTO Optionparameter (Optiongroupid, Parameterid, Parameterkey, Parametertype, Parametervalue, IsRoleSpecific, ClientSpecific) " &
                       "VALUES (@p0, @p1, @p2, 1, @p3, 0, 0)", group, Math.Abs(key.GetHashCode() Mod 100000), key, value)
        End If
    End Sub

    ' Options set for one test and put back as they were when it ends.
    Public Class Options
        Implements IDisposable
        Private ReadOnly _con As IDbConnection
        Private ReadOnly _saved As New List(Of DataRow)()
        Private ReadOnly _keys As New List(Of String)()
        Public Sub New(con As IDbConnection)
            _con = con
        End Sub
        Public Function [Set](group As Integer, key As String, value As String) As Options
            If Not _keys.Contains(key) Then
                _keys.Add(key)
                Using da As New SqlDataAdapter("SELECT * FROM Optionparameter WHERE Parameterkey = @p0", CType(_con, SqlConnection))
                    da.SelectCommand.Parameters.AddWithValue("@p0", key)
                    Dim t As New DataTable()
                    da.Fill(t)
                    If t.Rows.Count > 0 Then _saved.Add(t.Rows(0))
                End Using
            End If
            SetOption(_con, group, key, value)
            Return Me
        End Function
        Public Sub Dispose() Implements IDisposable.Dispose
            For Each k In _keys
                ShopDb.Run(_con, "DELETE FROM Optionparameter WHERE Parameterkey = @p0", k)
            Next
            For Each r In _saved
                Dim cols = r.Table.Columns.Cast(Of DataColumn)().Select(Function(c) c.ColumnName).ToList()
                Using cmd As New SqlCommand("INSERT INTO Optionparameter (" & String.Join(",", cols) & ") VALUES (" &
                                            String.Join(",", cols.Select(Function(c, i) "@v" & i)) & ")", CType(_con, SqlConnection))
                    For i = 0 To cols.Count - 1
                        cmd.Parameters.AddWithValue("@v" & i, r(i))
                    Next
                    cmd.ExecuteNonQuery()
                End Using
            Next
        End Sub
    End Class
End Module
