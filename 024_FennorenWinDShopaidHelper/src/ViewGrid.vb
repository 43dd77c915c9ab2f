Imports FarPoint.Win.Spread

''' <summary>
''' Fills the grid of a view screen with the rows of a query: one grid column per column of the
''' result, headed by its name, one grid row per row.
''' </summary>
Friend NotInheritable Class ViewGrid
    Public Shared Sub Fill(ByVal Grid As FpSpread, ByVal Rows As DataTable)
        Dim Sheet As SheetView = Grid.ActiveSheet
        Sheet.RowCount = 0
        Sheet.ColumnCount = Rows.Columns.Count
        For c As Integer = 0 To Rows.Columns.Count - 1
            Sheet.ColumnHeader.Cells(0, c).Text = Rows.Columns(c).ColumnName
        Next
        Sheet.RowCount = Rows.Rows.Count
        For r As Integer = 0 To Rows.Rows.Count - 1
            For c As Integer = 0 To Rows.Columns.Count - 1
                If Not IsDBNull(Rows.Rows(r)(c)) Then Sheet.Cells(r, c).Value = Rows.Rows(r)(c)
            Next
        Next
    End Sub

    ''' <summary>The rows of a query whose values are passed as parameters (name, value, ...).</summary>
    Public Shared Function Query(ByVal Sql As String, ByVal Con As IDbConnection, ByVal ParamArray NamesAndValues() As Object) As DataTable
        Using Cmd As IDbCommand = Con.CreateCommand()
            Cmd.CommandText = Sql
            For i As Integer = 0 To NamesAndValues.Length - 2 Step 2
                Dim P As IDbDataParameter = Cmd.CreateParameter()
                P.ParameterName = CStr(NamesAndValues(i))
                P.Value = IIf(NamesAndValues(i + 1) Is Nothing, DBNull.Value, NamesAndValues(i + 1))
                Cmd.Parameters.Add(P)
            Next
            Dim Result As New DataTable
            Using Reader As IDataReader = Cmd.ExecuteReader()
                Result.Load(Reader)
            End Using
            Return Result
        End Using
    End Function

    ''' <summary>A new grid of one sheet, docked to fill its parent.</summary>
    Public Shared Function NewGrid(ByVal Name As String) As FpSpread
        Dim Grid As New FpSpread
        Grid.Sheets.AddRange(New SheetView() {New SheetView})
        Grid.Name = Name
        Grid.Dock = System.Windows.Forms.DockStyle.Fill
        Return Grid
    End Function
End Class
