Imports System.IO
Imports System.Text.RegularExpressions
Imports System.Xml.Linq
Imports ExcelDataReader

''' <summary>
''' Reads a sheet of an Excel workbook for Util.GetDataset4Excel as the Jet Excel driver did: the
''' sheet the query names ("select * from [Sheet1$]", else the first), its first row giving the
''' column names. Mono has no Jet OLE DB provider: .xls and .xlsx files are read with
''' ExcelDataReader, the Excel XML files (SpreadsheetML) that the grid export writes with
''' System.Xml. A column whose values are all numbers (or all dates, all booleans) keeps that
''' type; any other holds text.
''' </summary>
Friend NotInheritable Class ExcelWorkbook
    Private Shared ReadOnly Ss As XNamespace = "urn:schemas-microsoft-com:office:spreadsheet"

    Public Shared Sub Fill(ByVal Query As String, ByVal FilePath As String, ByVal Data As DataSet)
        Dim m As Match = Regex.Match(Query, "\[([^\]]*?)\$?\]")
        Dim Sheet As String = If(m.Success, m.Groups(1).Value, Nothing)
        Dim Rows As List(Of Object()) = If(IsSpreadsheetMl(FilePath), ReadXmlSheet(FilePath, Sheet), ReadBook(FilePath, Sheet))
        Dim T As DataTable = Data.Tables.Add("Table")
        If Rows.Count = 0 Then Return
        Dim Width As Integer = Rows.Max(Function(r) r.Length)
        For c As Integer = 0 To Width - 1
            Dim Name As String = If(c < Rows(0).Length, Convert.ToString(Rows(0)(c)), "")
            If Name = "" OrElse T.Columns.Contains(Name) Then Name = "F" & (c + 1)
            Dim Values = Rows.Skip(1).Select(Function(r) If(c < r.Length, r(c), Nothing)).Where(Function(v) v IsNot Nothing AndAlso Not IsDBNull(v)).ToList()
            Dim Types = Values.Select(Function(v) v.GetType()).Distinct().ToList()
            T.Columns.Add(Name, If(Types.Count = 1, Types(0), GetType(String)))
        Next
        For Each r As Object() In Rows.Skip(1)
            Dim Row As DataRow = T.NewRow()
            For c As Integer = 0 To Math.Min(r.Length, Width) - 1
                If r(c) Is Nothing OrElse IsDBNull(r(c)) Then Continue For
                Row(c) = If(T.Columns(c).DataType Is GetType(String), Convert.ToString(r(c)), r(c))
            Next
            T.Rows.Add(Row)
        Next
    End Sub

    Private Shared Function IsSpreadsheetMl(ByVal FilePath As String) As Boolean
        Using r As New StreamReader(FilePath)
            Dim Buf(255) As Char
            Return New String(Buf, 0, r.Read(Buf, 0, Buf.Length)).TrimStart().StartsWith("<")
        End Using
    End Function

    Private Shared Function ReadBook(ByVal FilePath As String, ByVal Sheet As String) As List(Of Object())
        Dim Rows As New List(Of Object())
        Using s As FileStream = File.OpenRead(FilePath), r As IExcelDataReader = ExcelReaderFactory.CreateReader(s)
            Do
                If Sheet Is Nothing OrElse String.Equals(r.Name, Sheet, StringComparison.OrdinalIgnoreCase) Then
                    While r.Read()
                        Dim v(r.FieldCount - 1) As Object
                        For c As Integer = 0 To r.FieldCount - 1
                            v(c) = r.GetValue(c)
                        Next
                        Rows.Add(v)
                    End While
                    Return Rows
                End If
            Loop While r.NextResult()
        End Using
        Throw New ArgumentException("The workbook has no sheet " & Sheet)
    End Function

    Private Shared Function ReadXmlSheet(ByVal FilePath As String, ByVal Sheet As String) As List(Of Object())
        Dim Ws As XElement = XDocument.Load(FilePath).Root.Elements(Ss + "Worksheet").FirstOrDefault(
            Function(w) Sheet Is Nothing OrElse String.Equals(CStr(w.Attribute(Ss + "Name")), Sheet, StringComparison.OrdinalIgnoreCase))
        If Ws Is Nothing Then Throw New ArgumentException("The workbook has no sheet " & Sheet)
        Return Ws.Elements(Ss + "Table").Elements(Ss + "Row").Select(
            Function(row) row.Elements(Ss + "Cell").Select(Function(cell) CellValue(cell.Element(Ss + "Data"))).ToArray()).ToList()
    End Function

    Private Shared Function CellValue(ByVal D As XElement) As Object
        If D Is Nothing OrElse D.Value = "" Then Return Nothing
        If CStr(D.Attribute(Ss + "Type")) = "Number" Then Return Double.Parse(D.Value, Globalization.CultureInfo.InvariantCulture)
        Return D.Value
    End Function
End Class
