' Creates a SQL Server work table shaped like a source table plus any extra fields in an XML file,
' then bulk-loads that file's rows into it. fnCreateXmlTable builds the column list from the
' file's first row and the source table's columns, creates the table with SELECT INTO, and writes
' rows through a data adapter. If that load throws, CheckAndCorrectXml rewrites bad field values
' in the file on disk and Util1.CreateXmlTable retries. If the retry also fails, CheckXml finds
' the first field still bad so the message can name it. Both checkers walk document, row element
' and field element, and type each field by the matching source column.
Option Explicit On 

Imports System
Imports System.Data.SqlClient
Imports System.IO
Imports DevExpress.XtraEditors
Imports System.Management
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Excel
Imports Fennoren.Win.Shopaid4Sql
Imports Fennoren.Win.DShopaid.PrintSettings
Imports Fennoren.Win.DShopaid.InwardCopies
Imports Fennoren.Win.ShopaidExceptions
Imports Fennoren.Win.DShopaid.Billcopies
Imports Fennoren.Win.Shopaid
Imports DevExpress.XtraBars

Partial Public Class Util


    ''' <summary>
    ''' Returns True when the first load or the retry succeeds, and False after any failure, which
    ''' has already been shown to the user. When TempTrans is given, every command runs inside it,
    ''' so the drop, create and inserts share its commit or rollback.
    ''' </summary>
    Public Shared Function fnCreateXmlTable(ByVal FileName As String, ByVal TableName As String, ByVal SourceTable As String, ByVal TempCon As SqlConnection, Optional ByVal TempTrans As SqlTransaction = Nothing) As Boolean
        Dim Sql As String
        Dim ds As DataSet
        Dim da As SqlDataAdapter
        Dim daCmd As SqlCommandBuilder
        Dim cmd As SqlCommand
        Dim IsOK As Boolean = True

        Try
            cmd = New SqlCommand
            cmd.Connection = TempCon
            If Not TempTrans Is Nothing Then cmd.Transaction = TempTrans
            ' A timeout of zero lets the drop, create and bulk insert run as long as they need.
            cmd.CommandTimeout = 0
            cmd.CommandType = CommandType.Text

            ' Drops any earlier user table with this name, so repeated imports start from a fresh
            ' table rather than failing on SELECT INTO.
            cmd.CommandText = "if exists(Select * from sysobjects where type='U' and id=object_id('" & TableName & "')) drop table " & TableName
            cmd.ExecuteNonQuery()

            Dim dsHdr As New DataSet
            If Not TempTrans Is Nothing Then
                ' The always-false filter returns no rows, only the source table's column set,
                ' which is used to tell source columns from extra XML fields.
                dsHdr = Util.GetDataSet4Query("Select * from " & SourceTable & " where 1=2", TempCon, TempTrans)
            Else
                dsHdr = Util.GetDataSet4Query("Select * from " & SourceTable & " where 1=2", TempCon)
            End If

            If Not ds Is Nothing Then ds.Dispose()
            ds = New DataSet
            ' Reading the file infers its first table from the XML. Column types for extra fields
            ' are guessed from row 0 below. If the file has no rows, the Rows(0) lookup throws,
            ' and the outer handler reports the error and returns False.
            ds.ReadXml(FileName)
            Dim sFlds As String
            Dim i As Integer
            For i = 0 To ds.Tables(0).Columns.Count - 1
                ' Columns found in the source table are copied by name, so the new table gets the
                ' source's own SQL types for them.
                If dsHdr.Tables(0).Columns.Contains(ds.Tables(0).Columns(i).ColumnName) Then
                    sFlds = sFlds & QuoteColumnName(ds.Tables(0).Columns(i).ColumnName) & ","
                Else
                    ' An extra field is typed by the first row's value only. Date text yields a
                    ' datetime column, for example "2020-05-01" becomes cast('2001-01-01' as
                    ' datetime) as [Field]. The placeholder value itself is never stored, because
                    ' no rows are selected.
                    If IsDate(ds.Tables(0).Rows(0)(i)) = True Then
                        sFlds = sFlds & " cast('2001-01-01' as datetime) as " & QuoteColumnName(ds.Tables(0).Columns(i).ColumnName) & ","
                    ElseIf UCase(ds.Tables(0).Columns(i).ColumnName) = "ISUPDATED" Then
                        ' An extra ISUPDATED field (any case) is created from a bare NULL, so SQL
                        ' Server chooses its type.
                        sFlds = sFlds & "null as " & QuoteColumnName(ds.Tables(0).Columns(i).ColumnName) & ","
                    Else
                        ' Every other extra field is created from a 50-character literal, so
                        ' SELECT INTO gives it a character column 50 wide. Longer values in the
                        ' file can then fail on insert.
                        sFlds = sFlds & "'" & StrDup(50, "a") & "' as " & QuoteColumnName(ds.Tables(0).Columns(i).ColumnName) & ","
                    End If
                End If
            Next
            ' Mid drops the trailing comma. For source column Code and extra text field Note, this
            ' builds "Select [Code], 'aaaa…' as [Note] into T from Src where 1=0", an empty table
            ' with those columns. If the file has no columns, sFlds is empty and Mid throws.
            Sql = "Select " & Mid(sFlds, 1, Len(sFlds) - 1) & " into " & TableName & " from " & SourceTable & " where 1=0"
            cmd.CommandText = Sql
            cmd.ExecuteNonQuery()

            If Not dsHdr Is Nothing Then dsHdr.Dispose()

            ' The empty select gives the adapter the new table's schema, and SqlCommandBuilder
            ' derives its INSERT from this select.
            cmd.CommandText = "Select * from " & TableName & " where 1=2"
            If Not ds Is Nothing Then ds.Dispose()
            ds = New DataSet(TableName)
            da = New SqlDataAdapter

            da.SelectCommand = cmd
            da.Fill(ds)
            Try
                ' Rows read from the file are added to the filled schema. Update then sends each
                ' added row as an INSERT. A value that does not convert to its column type throws
                ' here.
                ds.ReadXml(FileName)
                daCmd = New SqlCommandBuilder(da)
                da.Update(ds)
            Catch ex As Exception
                ' A failed load leads to one repair-and-retry cycle. The file is corrected in
                ' place, so the retry reads the changed file rather than the original.
                If Not ds Is Nothing Then ds.Dispose()

                Try
                    CheckAndCorrectXml(FileName, SourceTable, TempCon, TempTrans)
                    ' The retry decides IsOK. Any exception from the correction or the retry marks
                    ' the import as failed.
                    Util1.CreateXmlTable(FileName, TableName, SourceTable, TempCon, TempTrans)
                    IsOK = True
                Catch ex1 As Exception
                    IsOK = False
                End Try

                ' A field that still fails after correction is named in the message. The message
                ' is shown only when the retry failed.
                If Not IsOK Then
                    ' An empty result means no single bad field was found, so the shorter message
                    ' is shown.
                    Dim Str As String = CheckXml(FileName, SourceTable, TempCon, TempTrans)
                    If Str = "" Then
                        XtraMessageBox.Show("Error in importing File " & FileName, "Import", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Else
                        XtraMessageBox.Show("Error in importing File " & FileName & vbCrLf & " due to " & Str, "Import", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
                End If
                ' Leaves the outer Try without entering its handler, so no second message is
                ' shown. The Finally still disposes the data set.
                Exit Try
            End Try
        Catch ex As Exception
            ' Reached for errors outside the inner load, such as a failed drop, a failed SELECT
            ' INTO or an unreadable file.
            If Not ds Is Nothing Then ds.Dispose()
            XtraMessageBox.Show("Error in importing File " & FileName, "Import", MessageBoxButtons.OK, MessageBoxIcon.Information)
            IsOK = False
        Finally
            If Not ds Is Nothing Then ds.Dispose()
        End Try
        Return IsOK
    End Function
    ''' <summary>
    ''' Wraps a column name in SQL Server brackets and doubles any closing bracket inside it, so
    ''' "a]b" becomes "[a]]b]".
    ''' </summary>
    Private Shared Function QuoteColumnName(ByVal Name As String) As String
        Return "[" & Name.Replace("]", "]]") & "]"
    End Function
    ''' <summary>
    ''' Read-only counterpart of CheckAndCorrectXml, using the same checks. It returns a message
    ''' holding the first offending field's XML, or "" when every field passes. Any exception, such
    ''' as an unreadable file or a failed query, is swallowed, and the message set so far is
    ''' returned, normally "".
    ''' </summary>
    Public Shared Function CheckXml(ByVal FileName As String, ByVal SrcTable As String, ByVal TempCon As IDbConnection, Optional ByVal TempTrans As IDbTransaction = Nothing)
        Dim LogMessage As String = ""
        Dim doc As New System.Xml.XmlDocument
        Dim node As System.Xml.XmlNode = Nothing
        Dim ds As DataSet = Nothing
        Try
            Dim StartDate, EndDate, dt As Date
            ' These bounds are the range of SQL Server's datetime type. Dates outside them are
            ' rejected even when they parse.
            StartDate = New Date(1753, 1, 1)
            EndDate = New Date(9999, 12, 31)

            ' With no resolver, loading the file does not fetch external DTDs or entities.
            doc.XmlResolver = Nothing
            doc.Load(FileName)
            ds = New DataSet
            ' The source table is queried only for its column types. Fields whose element names do
            ' not match a source column are skipped.
            ds = GetDataSet4Query("select * from " & SrcTable, TempCon, TempTrans)
            Dim i, j, k As Integer
            ' The three loops assume the layout document node, then row element, then field
            ' element. Nodes at other depths are never checked.
            For i = 0 To doc.ChildNodes.Count - 1
                For j = 0 To doc.ChildNodes(i).ChildNodes.Count - 1
                    For k = 0 To doc.ChildNodes(i).ChildNodes(j).ChildNodes.Count - 1
                        If ds.Tables(0).Columns.Contains(doc.ChildNodes(i).ChildNodes(j).ChildNodes(k).Name) = True Then
                            ' Integer columns need numeric text without a decimal point, so "12"
                            ' passes while "12.0" and "abc" fail.
                            If UCase(ds.Tables(0).Columns(doc.ChildNodes(i).ChildNodes(j).ChildNodes(k).Name).DataType.ToString) = "SYSTEM.INT16" Or UCase(ds.Tables(0).Columns(doc.ChildNodes(i).ChildNodes(j).ChildNodes(k).Name).DataType.ToString) = "SYSTEM.INT32" Or UCase(ds.Tables(0).Columns(doc.ChildNodes(i).ChildNodes(j).ChildNodes(k).Name).DataType.ToString) = "SYSTEM.INT64" Then
                                If Not IsNumeric(doc.ChildNodes(i).ChildNodes(j).ChildNodes(k).InnerText) Then
                                    LogMessage = "Xml File format is incorrect for " & vbCrLf & doc.ChildNodes(i).ChildNodes(j).ChildNodes(k).OuterXml
                                    Exit Try
                                ElseIf InStr(doc.ChildNodes(i).ChildNodes(j).ChildNodes(k).InnerText, ".") <> 0 Then
                                    LogMessage = "Xml File format is incorrect for " & vbCrLf & doc.ChildNodes(i).ChildNodes(j).ChildNodes(k).OuterXml
                                    Exit Try
                                End If
                            ElseIf UCase(ds.Tables(0).Columns(doc.ChildNodes(i).ChildNodes(j).ChildNodes(k).Name).DataType.ToString) = "SYSTEM.SINGLE" Or UCase(ds.Tables(0).Columns(doc.ChildNodes(i).ChildNodes(j).ChildNodes(k).Name).DataType.ToString) = "SYSTEM.DOUBLE" Then
                                If Not IsNumeric(doc.ChildNodes(i).ChildNodes(j).ChildNodes(k).InnerText) Then
                                    LogMessage = "Xml File format is incorrect for " & vbCrLf & doc.ChildNodes(i).ChildNodes(j).ChildNodes(k).OuterXml
                                    Exit Try
                                End If
                            ElseIf ds.Tables(0).Columns(doc.ChildNodes(i).ChildNodes(j).ChildNodes(k).Name).DataType.ToString = "System.Boolean" Then
                                ' The comparison is case-sensitive after trimming, so "true",
                                ' "false", "0" and "1" pass, while "True" or "yes" fail.
                                If (Trim(doc.ChildNodes(i).ChildNodes(j).ChildNodes(k).InnerText) <> "true" And Trim(doc.ChildNodes(i).ChildNodes(j).ChildNodes(k).InnerText) <> "false" And UCase(doc.ChildNodes(i).ChildNodes(j).ChildNodes(k).InnerText) <> "0" And UCase(doc.ChildNodes(i).ChildNodes(j).ChildNodes(k).InnerText) <> "1") Then
                                    LogMessage = "Xml File format is incorrect for " & vbCrLf & doc.ChildNodes(i).ChildNodes(j).ChildNodes(k).OuterXml
                                    Exit Try
                                End If
                            ElseIf ds.Tables(0).Columns(doc.ChildNodes(i).ChildNodes(j).ChildNodes(k).Name).DataType.ToString = "System.DateTime" Then
                                ' Date text must parse, and then fall inside the datetime range
                                ' checked below.
                                If Not IsDate(doc.ChildNodes(i).ChildNodes(j).ChildNodes(k).InnerText) Then
                                    LogMessage = "Xml File format is incorrect for " & vbCrLf & doc.ChildNodes(i).ChildNodes(j).ChildNodes(k).OuterXml
                                    Exit Try
                                Else
                                    Try
                                        dt = CDate(doc.ChildNodes(i).ChildNodes(j).ChildNodes(k).InnerText)
                                        ' Exit Try here and at the catch below leaves only this
                                        ' inner Try. The check after it then leaves the outer
                                        ' Try, so the scan stops at this field.
                                        If dt < StartDate Or dt > EndDate Then
                                            LogMessage = "Xml File format is incorrect for " & vbCrLf & doc.ChildNodes(i).ChildNodes(j).ChildNodes(k).OuterXml
                                            Exit Try
                                        End If
                                    Catch ex As Exception
                                        LogMessage = "Xml File format is incorrect for " & vbCrLf & doc.ChildNodes(i).ChildNodes(j).ChildNodes(k).OuterXml
                                        Exit Try
                                    End Try
                                    ' Carries an error set inside the inner Try out to the outer
                                    ' one, so the first bad date ends the scan like the other
                                    ' checks.
                                    If LogMessage <> "" Then Exit Try
                                End If
                            End If
                        End If
                    Next
                Next
            Next
        Catch ex As Exception
        Finally
            ' Runs on every path, including early exits and swallowed errors.
            If Not ds Is Nothing Then ds.Dispose()
        End Try
        Return LogMessage
    End Function
    ''' <summary>
    ''' Runs the same checks as CheckXml but logs and repairs every bad field rather than stopping
    ''' at the first one. Bad numbers become 0 and bad dates become 2000-01-01. A Boolean is trimmed
    ''' and lowercased, so "True" is fixed while "yes" stays invalid. The file is overwritten only
    ''' when at least one field was flagged. Errors propagate to the caller.
    ''' </summary>
    Public Shared Sub CheckAndCorrectXml(ByVal FileName As String, ByVal SrcTable As String, ByVal TempCon As IDbConnection, Optional ByVal TempTrans As IDbTransaction = Nothing)
        Dim LogMessage As String = ""
        Dim doc As New System.Xml.XmlDocument
        Dim node As System.Xml.XmlNode = Nothing
        Dim ds As DataSet = Nothing
        Try
            Dim LogDate As Date
            ' Taken once, so every log entry from one correction run carries the same time.
            LogDate = GetDate(Nothing, Nothing, "")
            Dim StartDate, EndDate, dt As Date
            StartDate = New Date(1753, 1, 1)
            EndDate = New Date(9999, 12, 31)
            Dim sFolderName As String = Environment.CurrentDirectory
            ' LastIndexOf is zero-based and Mid is one-based, hence the +2. For "C:\in\sh01.xml"
            ' the backslash is at index 5, Mid starts at 7 and gives "sh01.xml". With no
            ' backslash, the start is 1 and the whole name is kept.
            Dim sFileName As String = Mid(FileName, FileName.LastIndexOf("\") + 2, FileName.Length)
            ' Uppercasing first makes the extension removal and the later "SH" prefix test
            ' case-insensitive, so "sh01.xml" becomes "SH01".
            sFileName = Replace(UCase(sFileName), ".XML", "")

            doc.XmlResolver = Nothing
            doc.Load(FileName)
            ds = New DataSet
            ds = GetDataSet4Query("select * from " & SrcTable, TempCon, TempTrans)
            Dim i, j, k As Integer
            For i = 0 To doc.ChildNodes.Count - 1
                For j = 0 To doc.ChildNodes(i).ChildNodes.Count - 1
                    For k = 0 To doc.ChildNodes(i).ChildNodes(j).ChildNodes.Count - 1
                        If ds.Tables(0).Columns.Contains(doc.ChildNodes(i).ChildNodes(j).ChildNodes(k).Name) = True Then
                            If UCase(ds.Tables(0).Columns(doc.ChildNodes(i).ChildNodes(j).ChildNodes(k).Name).DataType.ToString) = "SYSTEM.INT16" Or UCase(ds.Tables(0).Columns(doc.ChildNodes(i).ChildNodes(j).ChildNodes(k).Name).DataType.ToString) = "SYSTEM.INT32" Or UCase(ds.Tables(0).Columns(doc.ChildNodes(i).ChildNodes(j).ChildNodes(k).Name).DataType.ToString) = "SYSTEM.INT64" Then
                                If Not IsNumeric(doc.ChildNodes(i).ChildNodes(j).ChildNodes(k).InnerText) Then
                                    LogMessage = "Xml File format is incorrect for " & vbCrLf & doc.ChildNodes(i).ChildNodes(j).ChildNodes(k).OuterXml
                                    StoreLogInformation(sFolderName, LogDate, sFileName, 0, 0, "Error In Column:" & LogMessage)
                                    ' The integer 0 is converted to the text "0", which passes
                                    ' both integer checks on a later load.
                                    doc.ChildNodes(i).ChildNodes(j).ChildNodes(k).InnerText = 0
                                ElseIf InStr(doc.ChildNodes(i).ChildNodes(j).ChildNodes(k).InnerText, ".") <> 0 Then
                                    LogMessage = "Xml File format is incorrect for " & vbCrLf & doc.ChildNodes(i).ChildNodes(j).ChildNodes(k).OuterXml
                                    StoreLogInformation(sFolderName, LogDate, sFileName, 0, 0, "Error In Column:" & LogMessage)
                                    doc.ChildNodes(i).ChildNodes(j).ChildNodes(k).InnerText = 0
                                End If
                            ElseIf UCase(ds.Tables(0).Columns(doc.ChildNodes(i).ChildNodes(j).ChildNodes(k).Name).DataType.ToString) = "SYSTEM.SINGLE" Or UCase(ds.Tables(0).Columns(doc.ChildNodes(i).ChildNodes(j).ChildNodes(k).Name).DataType.ToString) = "SYSTEM.DOUBLE" Then
                                If Not IsNumeric(doc.ChildNodes(i).ChildNodes(j).ChildNodes(k).InnerText) Then
                                    LogMessage = "Xml File format is incorrect for " & vbCrLf & doc.ChildNodes(i).ChildNodes(j).ChildNodes(k).OuterXml
                                    StoreLogInformation(sFolderName, LogDate, sFileName, 0, 0, "Error In Column:" & LogMessage)
                                    doc.ChildNodes(i).ChildNodes(j).ChildNodes(k).InnerText = 0
                                End If
                            ElseIf ds.Tables(0).Columns(doc.ChildNodes(i).ChildNodes(j).ChildNodes(k).Name).DataType.ToString = "System.Boolean" Then
                                If (Trim(doc.ChildNodes(i).ChildNodes(j).ChildNodes(k).InnerText) <> "true" And Trim(doc.ChildNodes(i).ChildNodes(j).ChildNodes(k).InnerText) <> "false" And UCase(doc.ChildNodes(i).ChildNodes(j).ChildNodes(k).InnerText) <> "0" And UCase(doc.ChildNodes(i).ChildNodes(j).ChildNodes(k).InnerText) <> "1") Then
                                    LogMessage = "Xml File format is incorrect for " & vbCrLf & doc.ChildNodes(i).ChildNodes(j).ChildNodes(k).OuterXml
                                    StoreLogInformation(sFolderName, LogDate, sFileName, 0, 0, "Error In Column:" & LogMessage)
                                    ' Only case and spacing are normalized. A value such as "yes"
                                    ' is logged but stays invalid, so the retry may still fail on
                                    ' it.
                                    doc.ChildNodes(i).ChildNodes(j).ChildNodes(k).InnerText = Trim(LCase(doc.ChildNodes(i).ChildNodes(j).ChildNodes(k).InnerText))
                                End If
                            ElseIf ds.Tables(0).Columns(doc.ChildNodes(i).ChildNodes(j).ChildNodes(k).Name).DataType.ToString = "System.DateTime" Then
                                If Not IsDate(doc.ChildNodes(i).ChildNodes(j).ChildNodes(k).InnerText) Then
                                    LogMessage = "Xml File format is incorrect for " & vbCrLf & doc.ChildNodes(i).ChildNodes(j).ChildNodes(k).OuterXml
                                    StoreLogInformation(sFolderName, LogDate, sFileName, 0, 0, "Error In Column:" & LogMessage)
                                    ' A date that does not parse is replaced with a fixed in-range
                                    ' date. The original value survives only in the log entry.
                                    doc.ChildNodes(i).ChildNodes(j).ChildNodes(k).InnerText = "2000-01-01"
                                Else
                                    Try
                                        dt = CDate(doc.ChildNodes(i).ChildNodes(j).ChildNodes(k).InnerText)
                                        If dt < StartDate Or dt > EndDate Then
                                            LogMessage = "Xml File format is incorrect for " & vbCrLf & doc.ChildNodes(i).ChildNodes(j).ChildNodes(k).OuterXml
                                            StoreLogInformation(sFolderName, LogDate, sFileName, 0, 0, "Error In Column:" & LogMessage)
                                            doc.ChildNodes(i).ChildNodes(j).ChildNodes(k).InnerText = "2000-01-01"
                                            Exit Try
                                        End If
                                    Catch ex As Exception
                                        LogMessage = "Xml File format is incorrect for " & vbCrLf & doc.ChildNodes(i).ChildNodes(j).ChildNodes(k).OuterXml
                                        StoreLogInformation(sFolderName, LogDate, sFileName, 0, 0, "Error In Column:" & LogMessage)
                                        doc.ChildNodes(i).ChildNodes(j).ChildNodes(k).InnerText = "2000-01-01"
                                        Exit Try
                                    End Try
                                End If
                            End If
                        Else
                            ' Only files whose names start with SH get this extra pass. In these
                            ' files, fields missing from the source table but named REFERENCEDATE1
                            ' to REFERENCEDATE4 are treated as dates and repaired the same way as
                            ' date columns.
                            If Mid(sFileName, 1, 2) = "SH" Then
                                Select Case UCase(doc.ChildNodes(i).ChildNodes(j).ChildNodes(k).Name)
                                    Case "REFERENCEDATE1", "REFERENCEDATE2", "REFERENCEDATE3", "REFERENCEDATE4"
                                        If IsDate(doc.ChildNodes(i).ChildNodes(j).ChildNodes(k).InnerText) = False Then
                                            LogMessage = "Xml File format is incorrect for " & vbCrLf & doc.ChildNodes(i).ChildNodes(j).ChildNodes(k).OuterXml
                                            StoreLogInformation(sFolderName, LogDate, sFileName, 0, 0, "Error In Column:" & LogMessage)
                                            doc.ChildNodes(i).ChildNodes(j).ChildNodes(k).InnerText = "2000-01-01"
                                        Else
                                            Try
                                                dt = CDate(doc.ChildNodes(i).ChildNodes(j).ChildNodes(k).InnerText)
                                                If dt < StartDate Or dt > EndDate Then
                                                    LogMessage = "Xml File format is incorrect for " & vbCrLf & doc.ChildNodes(i).ChildNodes(j).ChildNodes(k).OuterXml
                                                    StoreLogInformation(sFolderName, LogDate, sFileName, 0, 0, "Error In Column:" & LogMessage)
                                                    doc.ChildNodes(i).ChildNodes(j).ChildNodes(k).InnerText = "2000-01-01"
                                                    Exit Try
                                                End If
                                            Catch ex As Exception
                                                LogMessage = "Xml File format is incorrect for " & vbCrLf & doc.ChildNodes(i).ChildNodes(j).ChildNodes(k).OuterXml
                                                StoreLogInformation(sFolderName, LogDate, sFileName, 0, 0, "Error In Column:" & LogMessage)
                                                doc.ChildNodes(i).ChildNodes(j).ChildNodes(k).InnerText = "2000-01-01"
                                                Exit Try
                                            End Try
                                        End If
                                End Select
                            End If

                        End If
                    Next
                Next
            Next
            ' LogMessage stays non-empty once any field was flagged, so an unchanged file is never
            ' rewritten.
            If LogMessage <> "" Then doc.Save(FileName)
            ' The Finally block still runs, disposing the data set before the method returns.
            Exit Sub
        Catch ex As Exception
            ' Rethrowing hands the failure to fnCreateXmlTable, which treats it as a failed retry
            ' and reports the import error.
            Throw (ex)
        Finally
            If Not ds Is Nothing Then ds.Dispose()
            If Not doc Is Nothing Then
                doc = Nothing
            End If
        End Try
    End Sub

End Class
