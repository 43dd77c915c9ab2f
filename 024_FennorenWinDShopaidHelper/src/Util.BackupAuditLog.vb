' Backs up a SQL Server database and its "_Auditlog" companion, formats FarPoint Spread grids and
' moves focus between them, records the day-end row in a transaction, and opens Excel workbooks
' over OLE DB. In the backup path, BackupDatabaseold asks the server for the folder of its primary
' data file. GetProperDestination turns that folder into a path this machine can reach, the server
' writes the .bak there, and the client gzips it and copies the result to a writable folder. Most
' methods show errors in a DevExpress message box and return normally, while UpdateDayEnd and the
' focus helpers rethrow. All Excel helpers use the provider chosen by GetConnection4Excel.
#Region "Imports Statements"
Imports Fennoren.DShopaid.Data4Sql
Imports Fennoren.DShopaid
Imports Microsoft.VisualBasic
Imports System.Data
Imports System.Web.Services
Imports System.Management
Imports System.Runtime.InteropServices
#End Region

Partial Public Class Util

    ''' <summary>
    ''' Backs up "&lt;Database&gt;_Auditlog" beside the main backup, and does nothing when that
    ''' database does not exist. The target name comes from destpath: in the upper-cased path,
    ''' "&lt;DATABASE&gt;ON" is replaced by "&lt;DATABASE&gt;_AuditlogOn", which matches the
    ''' Database &amp; "on" naming built in BackupDatabaseold. For Database "Shop" and destpath
    ''' "D:\Bak\Shopon.bak" the target is "D:\BAK\SHOP_AuditlogOn.BAK". The sql argument is
    ''' overwritten before use.
    ''' </summary>
    Public Shared Sub BackupAuditLog(ByVal Despath As String, ByVal sql As String, ByVal syname As String, ByVal con As IDbConnection, ByVal Cmd As IDbCommand)
        Dim destpath1 As String
        Try
            If CheckDbIsExists(Database + "_Auditlog", con, Nothing) = True Then
                destauditpath = UCase(destpath).Replace(UCase(Database) + "ON", UCase(Database) + "_AuditlogOn")
                ' For another machine, a local path becomes a share path on that machine by
                ' dropping the colon, so "D:\BAK\X.BAK" on SRV becomes "\\SRV\D\BAK\X.BAK", both
                ' for the delete and for the BACKUP target. UNC paths and this machine's own name
                ' take the Else branch.
                If Mid(destpath, 1, 2) <> "\\" And UCase(syname) <> UCase(Environment.MachineName) Then
                    destpath1 = destauditpath
                    destpath1 = destauditpath.Replace(":", "")
                    sql = "Backup Database [" + Database & "_Auditlog] to disk='\\" + syname + "\" + destpath1 + "'"
                    Try
                        ' The old file is deleted first, because BACKUP to an existing file
                        ' without INIT appends another backup set. A failed delete stops the
                        ' backup, and the error is shown.
                        If (IO.File.Exists("\\" + syname + "\" + destpath1) = True) Then
                            IO.File.Delete("\\" + syname + "\" + destpath1)
                        End If
                    Catch ex As Exception
                        Throw
                    End Try
                Else
                    sql = "Backup Database [" + Database + "_Auditlog] to disk='" + destauditpath + "'"
                    Try
                        If (IO.File.Exists(destauditpath) = True) Then
                            IO.File.Delete(destauditpath)
                        End If
                    Catch exp As Exception
                        Throw
                    End Try

                End If
                ' A timeout of 0 lets BACKUP run as long as it needs instead of failing at the
                ' provider's default command timeout.
                Cmd.CommandTimeout = 0
                Cmd.CommandText = sql
                Cmd.ExecuteNonQuery()
                ' Reached only after the backup succeeds; when an earlier step throws,
                ' destauditpath keeps the computed path.
                destauditpath = ""
            End If
        Catch Exp As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show(Exp.ToString(), MsgHeader, _
                                                       Windows.Forms.MessageBoxButtons.OK, _
                                                       Windows.Forms.MessageBoxIcon.Information)
        End Try
    End Sub
    ''' <summary>
    ''' Refresh repaints each control at once instead of waiting for the message loop, so the
    ''' percentage shows even while the UI thread is busy with the backup.
    ''' </summary>
    Public Shared Sub showStatus(ByVal percent As Integer)


        MyForms.fbackupdb.prgbkup.Value = percent
        MyForms.fbackupdb.prgbkup.Refresh()
        MyForms.fbackupdb.lblPercent.Text = percent & "% Completed"
        MyForms.fbackupdb.lblPercent.Refresh()


    End Sub
    ''' <summary>
    ''' The server writes "&lt;Database&gt;on&lt;date&gt;.bak" into the folder of its primary data
    ''' file, and this machine reads that file, gzips it to a ".Cmp" beside it and copies the .Cmp
    ''' to BackUpPath. When BackUpPath can't be written, the copy goes to the startup folder
    ''' instead, and both server-side files are then deleted. Errors at any step are only shown, so
    ''' the caller is not told of a failure.
    ''' </summary>
    Public Sub BackupDatabaseold(ByVal Con As IDbConnection, Optional ByVal BackUpPath As String = Nothing)
        Dim Cmd As IDbCommand = Nothing
        Dim destpath1 As String
        Dim tobackupondrive As Boolean
        Try
            Dim Sql As String
            Cmd = Me.GetCommand
            Cmd.Connection = Con
            Cmd.CommandType = CommandType.Text
            Sql = "select  FileName from sysfiles where FileId=1"
            Cmd.CommandText = Sql
            ' The sysfiles row with FileId 1 is the primary data file, and FileName is its full
            ' path as the server sees it, e.g. "C:\Data\Shop.mdf".
            Dim destpath As String = CType(Cmd.ExecuteScalar(), String)
            ' Removing the last segment after "\" or "/" leaves the folder, "C:\Data\".
            destpath = destpath.Replace(destpath.Split("\"c, "/"c)(destpath.Split("\"c, "/"c).Length - 1), "")
            ' Gives "\\SRV\C\Data" when ServerIP names another host and "C:\Data" when it is
            ' local.
            destpath = GetProperDestination(ServerIP, destpath)
            destpath &= "\"

            Dim ondisk As String
            ' Only "/" separators are removed, so the name depends on the current culture's short
            ' date pattern. The same string names the copy at the destination.
            ondisk = Database & "on" & Replace(Now.ToShortDateString(), "/", "")
            ' A space is placed before the name, so the server file is "C:\Data\ " followed by
            ' ondisk and ".bak".
            destpath &= " " & ondisk

            Sql = "Backup Database [" & Database & "]" & _
                    "  to disk='" & destpath & ".bak'"

            Cmd.CommandTimeout = 0
            ' Lets the form handle pending messages before the blocking BACKUP call.
            Application.DoEvents()

            Cmd.CommandText = Sql
            Cmd.ExecuteNonQuery()


            Dim fs As System.IO.FileStream = Nothing
            Dim gz As System.IO.Compression.GZipStream = Nothing
            Dim rd As System.IO.FileStream = Nothing
            Dim cs As Byte()

            Try
                ' This process reads the .bak, not the server, so for a remote server the folder
                ' must be reachable as the share path from GetProperDestination.
                rd = New System.IO.FileStream(destpath & ".Bak", IO.FileMode.Open)
                ' ReDim sizes the array to Length elements. CInt limits the backup to under 2 GB,
                ' and the whole file is held in memory.
                ReDim cs(CInt(rd.Length) - 1)
                rd.Read(cs, 0, cs.Length)
                rd.Close()
                fs = New System.IO.FileStream(destpath & ".Cmp", _
                                                          System.IO.FileMode.Create, System.IO.FileAccess.Write)
                gz = New System.IO.Compression.GZipStream(fs, _
                                                       System.IO.Compression.CompressionMode.Compress)
                gz.Write(cs, 0, cs.Length)
                ' gz is closed first so the gzip footer is written into fs before the file is
                ' closed.
                gz.Close()
                fs.Close()
            Catch Exp As Exception
                Throw Exp
            Finally
                ' Streams are disposed even when reading or compressing fails, and Dispose after
                ' an earlier Close has no further effect.
                If gz IsNot Nothing Then gz.Dispose()
                If fs IsNot Nothing Then fs.Dispose()
                If rd IsNot Nothing Then rd.Dispose()
            End Try

            Try
                ' Creating and deleting a test file shows whether BackUpPath is writable. Any
                ' failure, including a missing folder, selects the startup folder.
                System.IO.File.Create(BackUpPath + "\test.txt").Close()
                System.IO.File.Delete(BackUpPath + "\test.txt")
                tobackupondrive = True
            Catch exp As Exception
                tobackupondrive = False
            End Try
            If Not tobackupondrive Then
                destpath1 = IO.Path.Combine(Windows.Forms.Application.StartupPath, ondisk)
            Else
                destpath1 = IO.Path.Combine(BackUpPath, ondisk)
            End If

            ' Overwrite is allowed, so a later backup with the same ondisk name replaces the
            ' earlier .Cmp.
            System.IO.File.Copy(destpath & ".Cmp", destpath1 & ".Cmp", True)
            ' The server-side files are removed only after the copy succeeds. If the copy throws,
            ' both stay in the data folder.
            IO.File.Delete(destpath & ".Bak")
            IO.File.Delete(destpath & ".Cmp")

        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show(FormatErrorMessage(ex, ErrorMsgFormat.Detailed), MsgHeader, _
                                                       Windows.Forms.MessageBoxButtons.OK, _
                                                       Windows.Forms.MessageBoxIcon.Information)
        Finally
            Cmd.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Maps a folder as SQL Server sees it onto a path usable from this machine. For a remote host
    ''' the path segments follow "\\HOST\" with the drive colon dropped, and for a local host the
    ''' drive path is rebuilt. With "C:\Data\", remote SRV gives "\\SRV\C\Data" and local gives
    ''' "C:\Data". On an error the message is shown and Nothing is returned.
    ''' </summary>
    Private Shared Function GetProperDestination(ByVal SystemName As String, ByVal ApplicationPath As String) As String
        Dim aryData() As String
        Dim properDestination As String = ""

        Try
            ' Only the host part before "\" or "," is kept, so "SRV\SQLEXPRESS" and "SRV,1433"
            ' become "SRV".
            SystemName = SystemName.Split("\"c, ","c)(0)
            ApplicationPath = ApplicationPath.Trim("\"c, ":"c)

            ' The host counts as local if it is this machine's name, ".", "localhost" or
            ' "(local)". Any other name takes the share branch.
            Dim hostName As String = SystemName.Trim().ToUpper()
            If hostName <> Environment.MachineName.ToUpper() AndAlso hostName <> "." AndAlso hostName <> "LOCALHOST" AndAlso hostName <> "(LOCAL)" Then
                For Each s As String In ApplicationPath.Split("\"c, ":"c)
                    If String.IsNullOrEmpty(s) Then
                        Continue For
                    Else
                        ' Each non-empty segment is followed by "\", and the empty piece between
                        ' ":" and "\" is skipped, so "C:\Data" becomes "C\Data\".
                        properDestination &= s.Trim("\"c, ":"c) & "\"
                    End If
                Next
                Return "\\" & SystemName & "\" & properDestination.TrimEnd("\"c)
            Else
                For Each s As String In ApplicationPath.Split("\"c, ":"c)
                    If String.IsNullOrEmpty(s) Then
                        Continue For
                    Else
                        properDestination &= s.Trim("\"c, ":"c) & "\"
                    End If
                Next
                ' The first segment is the drive letter, and putting the colon back after it turns
                ' "C\Data\" into "C:\Data\" before the trailing "\" is trimmed.
                properDestination = properDestination.Split("\"c)(0) & ":" & properDestination.Substring(properDestination.Split("\"c)(0).Length)
                properDestination = properDestination.TrimEnd("\"c)
                Return properDestination
            End If
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show(FormatErrorMessage(ex, ErrorMsgFormat.Detailed), MsgHeader, _
                                               Windows.Forms.MessageBoxButtons.OK, _
                                               Windows.Forms.MessageBoxIcon.Information)
        End Try

    End Function
    ''' <summary>
    ''' Each listed column of every row gets a numeric cell with 3 decimals when that row's fraction
    ''' column is non-zero or reads "TRUE" in any case, and 0 decimals otherwise. ChangeColumnID is
    ''' a VB Collection, hence the 1-based loop, and its items must convert to column indexes with
    ''' CInt.
    ''' </summary>
    Public Shared Sub CheckFractioninSpread(ByVal spreadCtrl As FarPoint.Win.Spread.FpSpread, ByVal FractionColumnID As Integer, ByVal ChangeColumnID As Collection)
        Try
            With spreadCtrl.ActiveSheet
                For i As Integer = 0 To spreadCtrl.ActiveSheet.RowCount - 1
                    For ColumnID As Integer = 1 To ChangeColumnID.Count
                        ' Val reads a leading number, so "0.5" or "2" choose 3 decimals. Empty
                        ' text, "0" and "True" all give 0, and the next test catches the "True"
                        ' text of a checkbox.
                        If Val(.Cells(i, FractionColumnID).Text) <> 0 Then
                            Dim celltype As New FarPoint.Win.Spread.CellType.NumberCellType
                            celltype.DecimalPlaces = 3
                            .Cells(i, CInt(ChangeColumnID(ColumnID))).CellType = celltype
                        ElseIf UCase(.Cells(i, FractionColumnID).Text) = "TRUE" Then
                            Dim celltype As New FarPoint.Win.Spread.CellType.NumberCellType
                            celltype.DecimalPlaces = 3
                            .Cells(i, CInt(ChangeColumnID(ColumnID))).CellType = celltype
                        Else
                            Dim celltype As New FarPoint.Win.Spread.CellType.NumberCellType
                            celltype.DecimalPlaces = 0
                            .Cells(i, CInt(ChangeColumnID(ColumnID))).CellType = celltype
                        End If
                    Next
                Next
            End With
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show(FormatErrorMessage(ex, ErrorMsgFormat.Detailed), MsgHeader, _
                                                           Windows.Forms.MessageBoxButtons.OK, _
                                                           Windows.Forms.MessageBoxIcon.Information)
        End Try
    End Sub
    ''' <summary>
    ''' Creates or updates the DayEnd record for sysdate in one ReadCommitted transaction, stamping
    ''' the user, the machine and the time from GetDateTime. When DayEndNotFoundException says the
    ''' record is missing, a new one is created and DayEndUpdation is set to Processed=0 in the same
    ''' transaction. Any failure rolls back and is rethrown.
    ''' </summary>
    Public Shared Sub UpdateDayEnd(ByVal sysdate As Date)
        Dim tran As IDbTransaction = Nothing
        Dim cn As IDbConnection = Nothing
        Try
            Dim dp As MyParameterCollection
            cn = GetConnection()
            cn.Open()
            tran = cn.BeginTransaction(IsolationLevel.ReadCommitted)

            ' The date is matched as month/day/two-digit-year text, and in .NET custom formats "/"
            ' stands for the culture's date separator.
            Dim cri As String = "DayEndDate = '" & Format(sysdate, "MM/dd/yy") & "'"

            Dim D As DayEnd
            Try
                ' An existing record only gets its modified fields changed, and its creation
                ' fields stay as stored.
                D = New DayEnd(cri, cn, tran, True)
                D.ModifiedByUser = UserName
                D.ModifiedDate = sysdate
                D.SystemName = Environment.MachineName
            Catch ex As DayEndNotFoundException
                D = New DayEnd(cn, tran)
                D.DayendDate = sysdate
                D.CreatedByUser = UserName
                D.CreationDate = sysdate
                D.SystemName = Environment.MachineName
                Update("DayEndUpdation", "Processed=0", cn, tran, Nothing, Nothing)
            End Try

            ' Set on both paths, so each run overwrites the stored day-end time.
            D.DayEndTime = GetDateTime(Nothing, Nothing)

            D.Update()

            tran.Commit()
        Catch ex As System.Exception
            If tran IsNot Nothing Then
                tran.Rollback()
            End If
            Throw ex
        Finally
            cn.Close()
        End Try
    End Sub
    ''' <summary>
    ''' HORIZONTAL binds Enter to the next column, wrapping into the next row. VERTICAL binds Enter,
    ''' Tab and Down to the next row and Shift+Tab and Up to the previous row, each wrapping at the
    ''' edge. Any other TabOrder leaves the input maps unchanged.
    ''' </summary>
    Public Shared Sub SetCursorMovementForSpread(ByVal SpreadCtrl As FarPoint.Win.Spread.FpSpread, ByVal TabOrder As ORIENTATION)
        Dim map As FarPoint.Win.Spread.InputMap
        Try
            If ORIENTATION.HORIZONTAL = TabOrder Then
                ' Enter is bound in both maps: WhenAncestorOfFocused applies while a cell editor
                ' inside the grid has focus, and WhenFocused applies while the grid itself has it.
                map = SpreadCtrl.GetInputMap(FarPoint.Win.Spread.InputMapMode.WhenAncestorOfFocused)
                map.Put(New FarPoint.Win.Spread.Keystroke(Keys.Enter, Keys.None), FarPoint.Win.Spread.SpreadActions.MoveToNextColumnWrap)
                map = SpreadCtrl.GetInputMap(FarPoint.Win.Spread.InputMapMode.WhenFocused)
                map.Put(New FarPoint.Win.Spread.Keystroke(Keys.Enter, Keys.None), FarPoint.Win.Spread.SpreadActions.MoveToNextColumnWrap)
            ElseIf ORIENTATION.VERTICAL = TabOrder Then

                map = SpreadCtrl.GetInputMap(FarPoint.Win.Spread.InputMapMode.WhenAncestorOfFocused)
                map.Put(New FarPoint.Win.Spread.Keystroke(Keys.Enter, Keys.None), FarPoint.Win.Spread.SpreadActions.MoveToNextRowWrap)
                map = SpreadCtrl.GetInputMap(FarPoint.Win.Spread.InputMapMode.WhenFocused)
                map.Put(New FarPoint.Win.Spread.Keystroke(Keys.Enter, Keys.None), FarPoint.Win.Spread.SpreadActions.MoveToNextRowWrap)

                ' Tab, Down, Shift+Tab and Up go only into the WhenAncestorOfFocused map, so with
                ' the grid itself focused they keep their existing bindings.
                map = SpreadCtrl.GetInputMap(FarPoint.Win.Spread.InputMapMode.WhenAncestorOfFocused)
                map.Put(New FarPoint.Win.Spread.Keystroke(Keys.Tab, Keys.None), FarPoint.Win.Spread.SpreadActions.MoveToNextRowWrap)
                map = SpreadCtrl.GetInputMap(FarPoint.Win.Spread.InputMapMode.WhenAncestorOfFocused)
                map.Put(New FarPoint.Win.Spread.Keystroke(Keys.Down, Keys.None), FarPoint.Win.Spread.SpreadActions.MoveToNextRowWrap)
                map = SpreadCtrl.GetInputMap(FarPoint.Win.Spread.InputMapMode.WhenAncestorOfFocused)
                map.Put(New FarPoint.Win.Spread.Keystroke(Keys.Tab, Keys.Shift), FarPoint.Win.Spread.SpreadActions.MoveToPreviousRowWrap)
                map = SpreadCtrl.GetInputMap(FarPoint.Win.Spread.InputMapMode.WhenAncestorOfFocused)
                map.Put(New FarPoint.Win.Spread.Keystroke(Keys.Up, Keys.None), FarPoint.Win.Spread.SpreadActions.MoveToPreviousRowWrap)


            End If
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show(FormatErrorMessage(ex, ErrorMsgFormat.Detailed), MsgHeader, _
                                                          Windows.Forms.MessageBoxButtons.OK, _
                                                          Windows.Forms.MessageBoxIcon.Information)
        End Try
    End Sub
    ''' <summary>
    ''' For a grid's key event: focus moves to ToCtrl on plain Tab or plain Enter while the active
    ''' cell is (FromRowId, FromColumnId). In VB, And binds tighter than Or, so the test reads as
    ''' (Tab with no modifier) or (Enter with no modifier).
    ''' </summary>
    Public Shared Sub MoveFocus4TabOrder(ByVal FromCtrl As FarPoint.Win.Spread.FpSpread, ByVal FromRowId As Integer, ByVal FromColumnId As Integer, ByVal ToCtrl As Control, ByVal e As KeyEventArgs)
        Try
            If e.KeyCode = Keys.Tab And e.Modifiers = Keys.None Or e.KeyCode = Keys.Enter And e.Modifiers = Keys.None Then
                If FromRowId = FromCtrl.ActiveSheet.ActiveRowIndex And FromColumnId = FromCtrl.ActiveSheet.ActiveColumnIndex Then
                    ToCtrl.Focus()
                End If
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Same test as the overload above, but the target grid's active cell is set to (ToRowId,
    ''' ToColumnId) before it takes focus.
    ''' </summary>
    Public Shared Sub MoveFocus4TabOrder(ByVal FromCtrl As FarPoint.Win.Spread.FpSpread, ByVal FromRowId As Integer, ByVal FromColumnId As Integer, ByVal ToCtrl As FarPoint.Win.Spread.FpSpread, ByVal ToRowId As Integer, ByVal ToColumnId As Integer, ByVal e As KeyEventArgs)
        Try
            If e.KeyCode = Keys.Tab And e.Modifiers = Keys.None Or e.KeyCode = Keys.Enter And e.Modifiers = Keys.None Then
                With ToCtrl.ActiveSheet
                    If FromRowId = FromCtrl.ActiveSheet.ActiveRowIndex And FromColumnId = FromCtrl.ActiveSheet.ActiveColumnIndex Then
                        .SetActiveCell(ToRowId, ToColumnId)
                        ToCtrl.Focus()
                    End If
                End With
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    Public Shared Sub MoveFocus4ShiftTab(ByVal FromCtrl As FarPoint.Win.Spread.FpSpread, ByVal FromRowId As Integer, ByVal FromColumnId As Integer, ByVal PreviousCtrl As FarPoint.Win.Spread.FpSpread, ByVal PreviousRowId As Integer, ByVal PreviousColumnId As Integer, ByVal e As KeyEventArgs)
        Try
            ' Modifiers must be Shift alone, so Ctrl+Shift+Tab does not match.
            If e.KeyCode = Keys.Tab And e.Modifiers = Keys.Shift Then
                With FromCtrl.ActiveSheet
                    If .ActiveRowIndex = FromRowId And .ActiveColumnIndex = FromColumnId Then
                        PreviousCtrl.ActiveSheet.SetActiveCell(PreviousRowId, PreviousColumnId)
                        PreviousCtrl.Focus()
                    End If
                End With
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Unlike the grid overload, FromRowId and FromColumnId are ignored here, and any Shift+Tab
    ''' moves focus.
    ''' </summary>
    Public Shared Sub MoveFocus4ShiftTab(ByVal FromCtrl As FarPoint.Win.Spread.FpSpread, ByVal FromRowId As Integer, ByVal FromColumnId As Integer, ByVal PreviousCtrl As Control, ByVal e As KeyEventArgs)
        Try
            If e.KeyCode = Keys.Tab And e.Modifiers = Keys.Shift Then
                PreviousCtrl.Focus()
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' ACE 12.0 wins and ends the search, and otherwise Jet 4.0 is kept if it is listed. With both
    ''' listed, in either order, ACE is used, and with neither the provider is left empty. "Excel
    ''' 8.0" selects the 97–2003 workbook format, and the connection is returned unopened.
    ''' </summary>
    Public Shared Function GetConnection4Excel(ByVal Path As String) As OleDb.OleDbConnection
        Dim DS As New DataSet
        ' OleDbEnumerator lists the providers installed on this machine.
        DS.Tables.Add(New OleDb.OleDbEnumerator().GetElements())
        Dim sqlconnection As String = ""
        If DS.Tables(0).Rows.Count > 0 Then
            For i = 0 To DS.Tables(0).Rows.Count - 1
                ' Column 0 of the enumerator table is the provider's name (SOURCES_NAME).
                If Trim(CStr(DS.Tables(0).Rows(i)(0))) = Trim("Microsoft.Jet.OLEDB.4.0") Then
                    sqlconnection = Trim(CStr(DS.Tables(0).Rows(i)(0)))
                End If
                If Trim(CStr(DS.Tables(0).Rows(i)(0))) = Trim("Microsoft.ACE.OLEDB.12.0") Then
                    sqlconnection = Trim(CStr(DS.Tables(0).Rows(i)(0)))
                    Exit For
                End If
            Next
        End If
        Dim strconn As String = "provider=" & sqlconnection & "; data source= " & Path & "; Extended Properties=Excel 8.0;"
        Return New OleDb.OleDbConnection(strconn)
    End Function
    ''' <summary>
    ''' The adapter gets a new, unopened connection, and Fill opens and closes it itself when it
    ''' finds it closed.
    ''' </summary>
    Public Shared Function GetCommand4Excel(ByVal Query As String, ByVal Path As String) As OleDb.OleDbDataAdapter
        Return New OleDb.OleDbDataAdapter(Query, GetConnection4Excel(Path))
    End Function
    ''' <summary>
    ''' On an error the message is shown and Nothing is returned instead of a DataSet.
    ''' </summary>
    Public Shared Function GetDataset4Excel(ByVal Query As String, ByVal Path As String) As DataSet
        Try
            Dim DataCmd As OleDb.OleDbDataAdapter

            Dim data As New DataSet
            ExcelWorkbook.Fill(Query, Path, data)

            Return data
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show(Util.FormatErrorMessage(ex, ErrorMsgFormat.Detailed), MsgHeader, _
                                                     Windows.Forms.MessageBoxButtons.OK, _
                                                     Windows.Forms.MessageBoxIcon.Information)
        End Try
    End Function
    ''' <summary>
    ''' Returns the schema of the query's result, one row per result column with its name and type,
    ''' not the data. The schema table is separate from the reader, so closing the reader and
    ''' connection in Finally leaves it usable. On an error Nothing is returned.
    ''' </summary>
    Public Shared Function GetDataset4ExcelTableschema(ByVal Query As String, ByVal Path As String) As DataTable
        Dim OleDr As System.Data.OleDb.OleDbDataReader = Nothing
        Dim OleConnection As OleDb.OleDbConnection = Nothing
        Try
            Dim OleCmd As System.Data.OleDb.OleDbCommand
            OleConnection = GetConnection4Excel(Path)
            OleConnection.Open()
            OleCmd = New OleDb.OleDbCommand(Query, OleConnection)
            OleDr = OleCmd.ExecuteReader()
            Return OleDr.GetSchemaTable()
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show(Util.FormatErrorMessage(ex, ErrorMsgFormat.Detailed), MsgHeader, _
                                                     Windows.Forms.MessageBoxButtons.OK, _
                                                     Windows.Forms.MessageBoxIcon.Information)
        Finally
            If OleDr IsNot Nothing Then
                OleDr.Close()
            End If
            If OleConnection IsNot Nothing Then
                OleConnection.Close()
            End If

        End Try
    End Function
End Class
