' Runs against MariaDB and the SQL Server stand-in already started (run.sh starts both).
' DSHOP_SQL_HOST / SQL_PORT (127.0.0.1 / 1433, as run.sh exports it), DSHOP_SA_USER (sa), DSHOP_SA_PASSWORD.
Public Class StandInTests
    Private Const Db As String = "sqlserver_tests"

    Private Shared Function Env(name As String, dflt As String) As String
        Dim v = Environment.GetEnvironmentVariable(name)
        Return If(String.IsNullOrEmpty(v), dflt, v)
    End Function

    Private Shared Function ConnString(database As String, Optional mars As Boolean = False) As String
        Return "Data Source=" & Env("DSHOP_SQL_HOST", "127.0.0.1") & "," & Env("SQL_PORT", "1433") &
            ";User ID=" & Env("DSHOP_SA_USER", "sa") & ";Password=" & Env("DSHOP_SA_PASSWORD", "YOUR_PASSWORD") &
            If(database = "", "", ";Initial Catalog=" & database) & ";Connection Timeout=15" &
            If(mars, ";MultipleActiveResultSets=True", "")
    End Function

    Private Shared Function Open(Optional mars As Boolean = False) As SqlConnection
        Using c As New SqlConnection(ConnString(""))
            c.Open()
            Exec(c, "CREATE DATABASE IF NOT EXISTS " & Db)
        End Using
        Dim cn As New SqlConnection(ConnString(Db, mars))
        cn.Open()
        Return cn
    End Function

    Private Shared Sub Exec(cn As SqlConnection, sql As String, Optional tx As SqlTransaction = Nothing)
        Using cmd As New SqlCommand(sql, cn, tx)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    Private Shared Function Scalar(cn As SqlConnection, sql As String) As Object
        Using cmd As New SqlCommand(sql, cn)
            Return cmd.ExecuteScalar()
        End Using
    End Function

    ''' <summary>The value came back with the .NET type and the value sent.</summary>
    Private Shared Sub Same(Of T)(expected As T, actual As Object)
        Assert.IsType(Of T)(actual)
        Assert.Equal(expected, DirectCast(actual, T))
    End Sub

    <Fact>
    Public Sub BracketedTopIsNullQueryReturnsFirstRows()
        Using cn = Open()
            Exec(cn, "DROP TABLE IF EXISTS [Item List]")
            Exec(cn, "CREATE TABLE [Item List] ([Item Code] INT PRIMARY KEY, [Item Name] VARCHAR(40) NULL)")
            Exec(cn, "INSERT INTO [Item List] VALUES (3, 'Cough syrup'), (1, NULL), (2, 'Aspirin')")
            Using cmd As New SqlCommand("SELECT TOP 2 [Item Code], ISNULL([Item Name], 'unnamed') AS [Name] FROM dbo.[Item List] WITH (NOLOCK) ORDER BY [Item Code]", cn)
                Using r = cmd.ExecuteReader()
                    Assert.True(r.Read())
                    Assert.Equal(1, r.GetInt32(0))
                    Same("unnamed", r("Name"))
                    Assert.True(r.Read())
                    Same("Aspirin", r("Name"))
                    Assert.False(r.Read())
                End Using
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub ParameterisedInsertReadsBackEveryColumnType()
        Using cn = Open()
            Exec(cn, "DROP TABLE IF EXISTS TypeRow")
            Exec(cn, "CREATE TABLE TypeRow (Id INT PRIMARY KEY, Big BIGINT, Small SMALLINT, Tiny TINYINT UNSIGNED, Flag BIT, " &
                     "Price DECIMAL(18,4), Rate DOUBLE, Amount DECIMAL(19,4), Made DATE, Stamp DATETIME, Code CHAR(5), " &
                     "Label VARCHAR(50), Title NVARCHAR(50), Notes TEXT, Data VARBINARY(100), Picture LONGBLOB)")
            Dim made = New Date(2024, 2, 29)
            Dim stamp = New Date(2023, 12, 31, 23, 59, 58)
            Dim blob = Enumerable.Range(0, 20000).Select(Function(i) CByte(i Mod 251)).ToArray()
            Dim notes = New String("n"c, 9000)
            Using cmd As New SqlCommand("INSERT INTO TypeRow VALUES (@Id, @Big, @Small, @Tiny, @Flag, @Price, @Rate, @Amount, @Made, @Stamp, @Code, @Label, @Title, @Notes, @Data, @Picture)", cn)
                cmd.Parameters.Add("@Id", SqlDbType.Int).Value = 7
                cmd.Parameters.Add("@Big", SqlDbType.BigInt).Value = 9000000000L
                cmd.Parameters.Add("@Small", SqlDbType.SmallInt).Value = CShort(-12)
                cmd.Parameters.Add("@Tiny", SqlDbType.TinyInt).Value = CByte(200)
                cmd.Parameters.Add("@Flag", SqlDbType.Bit).Value = True
                Dim price = cmd.Parameters.Add("@Price", SqlDbType.Decimal)
                price.Precision = 18 : price.Scale = 4 : price.Value = 1234.5678D
                cmd.Parameters.Add("@Rate", SqlDbType.Float).Value = 0.125
                cmd.Parameters.Add("@Amount", SqlDbType.Money).Value = -99.5D
                cmd.Parameters.Add("@Made", SqlDbType.Date).Value = made
                cmd.Parameters.Add("@Stamp", SqlDbType.DateTime).Value = stamp
                cmd.Parameters.Add("@Code", SqlDbType.Char, 5).Value = "AB'1"
                cmd.Parameters.Add("@Label", SqlDbType.VarChar, 50).Value = "C:\temp\x"
                cmd.Parameters.Add("@Title", SqlDbType.NVarChar, 50).Value = "Paracétamol ∂"
                cmd.Parameters.Add("@Notes", SqlDbType.Text).Value = notes
                cmd.Parameters.Add("@Data", SqlDbType.VarBinary, 100).Value = New Byte() {0, 1, 255}
                cmd.Parameters.Add("@Picture", SqlDbType.Image).Value = blob
                Assert.Equal(1, cmd.ExecuteNonQuery())
            End Using
            Using cmd As New SqlCommand("SELECT * FROM TypeRow WHERE Id = @Id", cn)
                cmd.Parameters.AddWithValue("@Id", 7)
                Using r = cmd.ExecuteReader()
                    Assert.True(r.Read())
                    Same(9000000000L, r("Big"))
                    Same(CShort(-12), r("Small"))
                    Same(CByte(200), r("Tiny"))
                    Same(True, r("Flag"))
                    Same(1234.5678D, r("Price"))
                    Same(0.125, r("Rate"))
                    Same(-99.5D, r("Amount"))
                    Same(made, r("Made"))
                    Same(stamp, r("Stamp"))
                    Same("AB'1", r("Code"))
                    Same("C:\temp\x", r("Label"))
                    Same("Paracétamol ∂", r("Title"))
                    Same(notes, r("Notes"))
                    Same(New Byte() {0, 1, 255}, r("Data"))
                    Same(blob, r("Picture"))
                End Using
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub ProcedureReturnsOutputParameter()
        Using cn = Open()
            Exec(cn, "DROP PROCEDURE IF EXISTS LabelFor")
            Exec(cn, "CREATE PROCEDURE LabelFor(IN Code INT, IN Prefix VARCHAR(10), OUT Result VARCHAR(50)) BEGIN SET Result = CONCAT(Prefix, '-', Code * 2); END")
            Using cmd As New SqlCommand("LabelFor", cn)
                cmd.CommandType = CommandType.StoredProcedure
                Dim result = cmd.Parameters.Add("@Result", SqlDbType.VarChar, 50)
                result.Direction = ParameterDirection.Output
                cmd.Parameters.AddWithValue("@Code", 21)
                cmd.Parameters.AddWithValue("@Prefix", "P")
                cmd.ExecuteNonQuery()
                Same("P-42", result.Value)
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub RolledBackTransactionLeavesNoRow()
        Using cn = Open()
            Exec(cn, "DROP TABLE IF EXISTS TxRow")
            Exec(cn, "CREATE TABLE TxRow (Id INT PRIMARY KEY) ENGINE=InnoDB")
            Using tx = cn.BeginTransaction()
                Exec(cn, "INSERT INTO TxRow VALUES (1)", tx)
                Using cmd As New SqlCommand("SELECT COUNT(*) FROM TxRow", cn, tx)
                    Assert.Equal(1L, Convert.ToInt64(cmd.ExecuteScalar()))
                End Using
                tx.Rollback()
            End Using
            Assert.Equal(0L, Convert.ToInt64(Scalar(cn, "SELECT COUNT(*) FROM TxRow")))
        End Using
    End Sub

    <Fact>
    Public Sub BadSqlRaisesSqlExceptionWithMariaDbMessage()
        Using cn = Open()
            Dim ex = Assert.Throws(Of SqlException)(Sub() Scalar(cn, "SELECT Code FROM NoSuchTable"))
            Assert.Contains("doesn't exist", ex.Message)
            Assert.Equal(1L, Convert.ToInt64(Scalar(cn, "SELECT 1")))
        End Using
    End Sub

    <Fact>
    Public Sub MarsConnectionRunsSecondReaderWhileFirstIsOpen()
        Using cn = Open(mars:=True)
            Exec(cn, "DROP TABLE IF EXISTS MarsRow")
            Exec(cn, "CREATE TABLE MarsRow (Id INT PRIMARY KEY)")
            Exec(cn, "INSERT INTO MarsRow VALUES (1), (2), (3)")
            Dim seen As New List(Of Integer)()
            Using outer As New SqlCommand("SELECT Id FROM MarsRow ORDER BY Id", cn)
                Using r = outer.ExecuteReader()
                    While r.Read()
                        Using inner As New SqlCommand("SELECT COUNT(*) FROM MarsRow WHERE Id <= @Id", cn)
                            inner.Parameters.AddWithValue("@Id", r.GetInt32(0))
                            Using r2 = inner.ExecuteReader()
                                Assert.True(r2.Read())
                                seen.Add(Convert.ToInt32(r2(0)))
                            End Using
                        End Using
                    End While
                End Using
            End Using
            Assert.Equal(New Integer() {1, 2, 3}, seen.ToArray())
        End Using
    End Sub
End Class
