Imports System.IO
Imports System.IO.Compression

' A small .xlsx workbook for the tests (one sheet, inline strings and numbers), as a user's
' spreadsheet program would save it.
Public Module Xlsx
    ''' <summary>
    ''' Each rows(r) becomes spreadsheet row r + 1 and each value a cell; cell references use one
    ''' letter per column from A, so rows(1)(2) lands in C2.
    ''' </summary>
    Public Sub Write(path As String, sheet As String, rows As Object()())
        Dim x As New Text.StringBuilder("<?xml version=""1.0"" encoding=""UTF-8""?><worksheet xmlns=""http://schemas.openxmlformats.org/spreadsheetml/2006/main""><sheetData>")
        For r = 0 To rows.Length - 1
            x.Append("<row r=""" & (r + 1) & """>")
            For c = 0 To rows(r).Length - 1
                Dim ref = ChrW(AscW("A"c) + c) & (r + 1)
                Dim v = rows(r)(c)
                ' Strings go inline (no shared string table), escaped for XML; other values are
                ' written with the invariant culture so 1.5 stays 1.5 in any locale; Nothing
                ' leaves no cell at all, a gap in the row.
                If TypeOf v Is String Then
                    x.Append("<c r=""" & ref & """ t=""inlineStr""><is><t>" & Security.SecurityElement.Escape(CStr(v)) & "</t></is></c>")
                ElseIf v IsNot Nothing Then
                    x.Append("<c r=""" & ref & """><v>" & Convert.ToString(v, Globalization.CultureInfo.InvariantCulture) & "</v></c>")
                End If
            Next
            x.Append("</row>")
        Next
        x.Append("</sheetData></worksheet>")
        ' ZipFile.Open in Create mode makes a new file and fails on an existing one, so an earlier
        ' workbook at path is removed first.
        If File.Exists(path) Then File.Delete(path)
        Using z = ZipFile.Open(path, ZipArchiveMode.Create)
            ' The package parts chain together: the content types name each part, the root
            ' relationships point at the workbook, the workbook names the one sheet with id rId1,
            ' and its relationships point rId1 at sheet1.xml.
            Put(z, "[Content_Types].xml", "<?xml version=""1.0"" encoding=""UTF-8""?><Types xmlns=""http://schemas.openxmlformats.org/package/2006/content-types""><Default Extension=""rels"" ContentType=""application/vnd.openxmlformats-package.relationships+xml""/><Default Extension=""xml"" ContentType=""application/xml""/><Override PartName=""/xl/workbook.xml"" ContentType=""application/vnd.openxmlformats-officedocument.spreadsheetml.sheet.main+xml""/><Override PartName=""/xl/worksheets/sheet1.xml"" ContentType=""application/vnd.openxmlformats-officedocument.spreadsheetml.worksheet+xml""/></Types>")
            Put(z, "_rels/.rels", "<?xml version=""1.0"" encoding=""UTF-8""?><Relationships xmlns=""http://schemas.openxmlformats.org/package/2006/relationships""><Relationship Id=""rId1"" Type=""http://schemas.openxmlformats.org/officeDocument/2006/relationships/officeDocument"" Target=""xl/workbook.xml""/></Relationships>")
            Put(z, "xl/workbook.xml", "<?xml version=""1.0"" encoding=""UTF-8""?><workbook xmlns=""http://schemas.openxmlformats.org/spreadsheetml/2006/main"" xmlns:r=""http://schemas.openxmlformats.org/officeDocument/2006/relationships""><sheets><sheet name=""" & sheet & """ sheetId=""1"" r:id=""rId1""/></sheets></workbook>")
            Put(z, "xl/_rels/workbook.xml.rels", "<?xml version=""1.0"" encoding=""UTF-8""?><Relationships xmlns=""http://schemas.openxmlformats.org/package/2006/relationships""><Relationship Id=""rId1"" Type=""http://schemas.openxmlformats.org/officeDocument/2006/relationships/worksheet"" Target=""worksheets/sheet1.xml""/></Relationships>")
            Put(z, "xl/worksheets/sheet1.xml", x.ToString())
        End Using
    End Sub

    Private Sub Put(z As ZipArchive, name As String, text As String)
        ' A zip in Create mode allows one open entry at a time; the Using writes and closes each
        ' entry before the next is made.
        Using w As New StreamWriter(z.CreateEntry(name).Open())
            w.Write(text)
        End Using
    End Sub
End Module
