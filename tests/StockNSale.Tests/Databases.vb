' The two ends of an upload, both reached through the SQL Server stand-in (DSHOP_DATASOURCE, default
' 127.0.0.1, as ./run.sh starts it): the shop's own database (db/dshopaid.sql), whose rows a shop sends,
' and the distributor database the service writes (db/distributor.sql, db/stocknsale.sql).
Public Module Databases
    Public Const Distributor As String = "PNetDistributor"

    Public Function Open(database As String) As SqlConnection
        Dim con As New SqlConnection("data source=" & If(Environment.GetEnvironmentVariable("DSHOP_DATASOURCE"), "127.0.0.1") &
            "; user id=sa; password=" & If(Environment.GetEnvironmentVariable("DSHOP_SA_PASSWORD"), "YOUR_PASSWORD") &
            "; initial catalog=" & database & "; Pooling=false")
        con.Open()
        Return con
    End Function

    Private Function Command(con As SqlConnection, sql As String, values() As Object) As SqlCommand
        Dim cmd As New SqlCommand(sql, con)
        For i = 0 To values.Length - 1
            cmd.Parameters.AddWithValue("@p" & i, values(i))
        Next
        Return cmd
    End Function

    Public Sub Run(database As String, sql As String, ParamArray values() As Object)
        Using con = Open(database), cmd = Command(con, sql, values)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>The rows of a query: result sets Table, Table1, … as a data adapter fills them.</summary>
    Public Function Rows(database As String, sql As String, ParamArray values() As Object) As DataSet
        Dim ds As New DataSet()
        Using con = Open(database), cmd = Command(con, sql, values)
            Call New SqlDataAdapter(cmd).Fill(ds)
        End Using
        Return ds
    End Function

    ''' <summary>What a shop uploads: the XML of its rows, deflated by the shop program's own
    ''' compression (024 Crypt.Compress), which the service's DeCompress inflates. Dates go without a
    ''' UTC offset, as SQL Server's datetime reads them back in the service's own conditions.</summary>
    Public Function Upload(ds As DataSet) As Byte()
        For Each t As DataTable In ds.Tables
            For Each c As DataColumn In t.Columns
                If c.DataType Is GetType(Date) Then c.DateTimeMode = DataSetDateTime.Unspecified
            Next
        Next
        Return Fennoren.Win.DShopaid.Helper.Crypt.Compress(ds.GetXml())
    End Function

    ' A key no other run uses, so tests can run against databases that keep their rows.
    Private ReadOnly Rnd As New Random()
    Public Function NewCode() As Integer
        Return 100000000 + Rnd.Next(0, 900000000)
    End Function

    ''' <summary>The first day of a month no other test uses (the service replaces a month's rows), in the
    ''' years its two-digit month text (dd/MM/yy) reads back the same (1950-1999).</summary>
    Private ReadOnly UsedMonths As New HashSet(Of Date)()
    Public Function NewMonth() As Date
        Dim m As Date
        Do
            m = New Date(1950 + Rnd.Next(0, 50), Rnd.Next(1, 13), 1)
        Loop Until UsedMonths.Add(m)
        Return m
    End Function
End Module
