' Lets the user view and edit the column layout of another form's FpSpread grid (width,
' visibility, focusability, lock state) and stores that layout as one record per module name and
' spread name. GetSpreadColumns has to run first. It keeps the target spread and the optional
' column tables in the *_Initial fields, fills one SprSpreadHeaders row per target column, and
' clones the result into InitialSpread_Sheet1, which the search, drag and update handlers all work
' from. Typing in SprSearch rebuilds the list from that snapshot filtered by name, and dragging
' rows is vetoed for columns in the dont-move table. BtnUpdate folds the edits back into the
' snapshot, joins each attribute into a pipe-separated string, and writes them through
' SpreadHeaderInfo (creating the record if the lookup throws not-found). It then applies the
' widths to the target grid and calls GetSpreadSetting, while the delete button removes the stored
' record.
Imports System.Windows.Forms
Imports DevExpress.XtraEditors.XtraMessageBox
Imports FarpointWindowsControls
Imports System
Imports System.Data.SqlClient
Imports FarPoint
Imports FarPoint.Win
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.Model
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win.Spread.Fields
Imports FarPoint.Win.Spread.Chart
Imports System.Data
Imports Fennoren.Win.Shopaid4Sql
Imports Fennoren.Win.Shopaid
Imports Fennoren.Win.ShopaidExceptions
Imports Fennoren.Win.WsTools
Imports Fennoren.Win.WsTools.WsStock
Imports Fennoren.Win.WsTools.WsNotification
Imports DevExpress.XtraEditors
Imports Fennoren.DShopaid.BillCopies
Imports DevExpress.XtraPrinting
Imports Fennoren.Win.DShopaid.Billcopies.MyCrystalReportViewer
Imports Fennoren.win.DShopaid.PrintSettings

Public Class SpreadColumnsList
    ''' <summary>
    ''' Set by GetSpreadColumns and read afterwards by the update, search, drag and delete handlers.
    ''' Each of the three hashtables may be Nothing, and every use below tests for that first.
    ''' </summary>
    Public Frm_Initial As DevExpress.XtraEditors.XtraForm
    Public Settingname_initial As String
    Public SpreadControl_Initial As FpSpread
    ''' <summary>
    ''' Dont-move and locked columns are matched with ContainsValue, so their values hold column
    ''' labels, while the skip table is matched with Contains, so its keys hold the labels.
    ''' </summary>
    Public DontMovecolumns_Initial As Hashtable
    Public Skipcolumns_Initial As Hashtable
    Public LockedColumns_Initial As Hashtable

    Private DevExMessageBox As DevExpress.XtraEditors.XtraMessageBox
    ''' <summary>
    ''' Height and visibility of the row that a drag starts from, captured in
    ''' SprSpreadHeaders_RowDragMove.
    ''' </summary>
    Private OrigHieght As Integer
    Private OrigVisible As Boolean
    ''' <summary>
    ''' Maps each target column label to its index. Two target columns with the same label make Add
    ''' throw, and the catch in GetSpreadColumns then closes the form.
    ''' </summary>
    Private HT As Hashtable
    Private ModCon As IDbConnection
    Dim msgheader As String
    ''' <summary>
    ''' Filled by LoadHeaderDetailsinHashTable for SprSpreadHeaders and passed to every
    ''' GetHeaderIndex call, so cells are addressed by header caption rather than fixed column
    ''' numbers.
    ''' </summary>
    Dim MyHeaderid As Hashtable

    Private Sub SpreadColumnsList_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try

            ' Row moving is what lets the user reorder columns by dragging rows, and the
            ' RowDragMove handlers below police it.
            SprSpreadHeaders.AllowRowMove = True
            SprSpreadHeaders.EditModeReplace = True
            ModCon = GetConnection()
            ModCon.Open()

            ' Chooses the caption used by every message box on this form. Packages 1 and 6 get the
            ' DE caption and all others get RE.
            If (PackageId = 1 Or PackageId = 6) Then
                msgheader = "Shopaid.Net-DE"
            Else
                msgheader = "Shopaid.Net-RE"
            End If
        Catch ex As Exception
            XtraMessageBox.Show(Me, FormatErrorMessage(ex, ErrorMsgFormat.XtraMessageBox), msgheader, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
        End Try
    End Sub

    Private Sub SprSpreadHeaders_CellClick(ByVal sender As System.Object, ByVal e As FarPoint.Win.Spread.CellClickEventArgs) Handles SprSpreadHeaders.CellClick
    End Sub
    Private Sub SimpleButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCancel.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Puts SprSpreadHeaders back to its empty seven-column layout with captions, widths and cell
    ''' types, and leaves zero rows. The search and drag-restore handlers call it before appending
    ''' rebuilt rows. Any exception here is swallowed.
    ''' </summary>
    Public Sub DefaultSpreadSetting()
        Dim NumberCellType2 As FarPoint.Win.Spread.CellType.NumberCellType = New FarPoint.Win.Spread.CellType.NumberCellType
        Dim CheckBoxCellType1 As FarPoint.Win.Spread.CellType.CheckBoxCellType = New FarPoint.Win.Spread.CellType.CheckBoxCellType
        Dim NumberCellType3 As FarPoint.Win.Spread.CellType.NumberCellType
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SpreadColumnsList))
        Dim CheckBoxCellType2 As FarPoint.Win.Spread.CellType.CheckBoxCellType = New FarPoint.Win.Spread.CellType.CheckBoxCellType
        Dim CheckBoxCellType3 As FarPoint.Win.Spread.CellType.CheckBoxCellType = New FarPoint.Win.Spread.CellType.CheckBoxCellType
        Dim ComboBoxCellType1 As FarPoint.Win.Spread.CellType.ComboBoxCellType = New FarPoint.Win.Spread.CellType.ComboBoxCellType
        Dim BevelBorder1 As FarPoint.Win.BevelBorder = New FarPoint.Win.BevelBorder(FarPoint.Win.BevelBorderType.Lowered)
        Dim BevelBorder2 As FarPoint.Win.BevelBorder = New FarPoint.Win.BevelBorder(FarPoint.Win.BevelBorderType.Raised)
        Dim CompoundBorder1 As FarPoint.Win.CompoundBorder = New FarPoint.Win.CompoundBorder(BevelBorder1, BevelBorder2)
        Dim ButtonCellType1 As FarPoint.Win.Spread.CellType.ButtonCellType = New FarPoint.Win.Spread.CellType.ButtonCellType
        NumberCellType3 = New FarPoint.Win.Spread.CellType.NumberCellType
        Dim CheckBoxCellType5 As FarPoint.Win.Spread.CellType.CheckBoxCellType = New FarPoint.Win.Spread.CellType.CheckBoxCellType
        Dim CheckBoxCellType6 As FarPoint.Win.Spread.CellType.CheckBoxCellType = New FarPoint.Win.Spread.CellType.CheckBoxCellType
        Dim CheckBoxCellType7 As FarPoint.Win.Spread.CellType.CheckBoxCellType = New FarPoint.Win.Spread.CellType.CheckBoxCellType
        Try
            ' Reset discards the rows together with the per-cell colours and locks applied
            ' earlier, so callers must reapply them row by row.
            SprSpreadHeaders_Sheet1.Reset()
            SprSpreadHeaders_Sheet1.SheetName = "Sheet1"
            SprSpreadHeaders_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
            'Formulas for Sheet1
            SprSpreadHeaders_Sheet1.ColumnCount = 7
            SprSpreadHeaders_Sheet1.RowCount = 0
            ' Cell (0, 5) gets "Locked" and is then overwritten with "ReSizable". The
            ' Columns(...).Label assignments below are what set the column captions in the end.
            SprSpreadHeaders_Sheet1.ColumnHeader.Cells.Get(0, 0).Value = "Column No"
            SprSpreadHeaders_Sheet1.ColumnHeader.Cells.Get(0, 1).Value = "Column Name"
            SprSpreadHeaders_Sheet1.ColumnHeader.Cells.Get(0, 2).Value = "Width"
            SprSpreadHeaders_Sheet1.ColumnHeader.Cells.Get(0, 3).Value = "Is Visible"
            SprSpreadHeaders_Sheet1.ColumnHeader.Cells.Get(0, 4).Value = "Can Focus"
            SprSpreadHeaders_Sheet1.ColumnHeader.Cells.Get(0, 5).Value = "Locked"
            SprSpreadHeaders_Sheet1.ColumnHeader.Cells.Get(0, 5).Value = "ReSizable"
            SprSpreadHeaders_Sheet1.ColumnHeader.Rows.Get(0).Height = 33.0!
            SprSpreadHeaders_Sheet1.Columns.Get(0).Label = "Column No"
            SprSpreadHeaders_Sheet1.Columns.Get(0).Width = 59.0!
            SprSpreadHeaders_Sheet1.Columns.Get(1).Label = "Column Name"
            ' Column names stay read-only. GetSpreadColumns also locks Column No.
            SprSpreadHeaders_Sheet1.Columns.Get(1).Locked = True
            SprSpreadHeaders_Sheet1.Columns.Get(1).Width = 255.0!
            ' The Width column is numeric with two decimal places.
            NumberCellType2.DecimalPlaces = 2
            SprSpreadHeaders_Sheet1.Columns.Get(2).CellType = NumberCellType2
            SprSpreadHeaders_Sheet1.Columns.Get(2).Label = "Width"
            SprSpreadHeaders_Sheet1.Columns.Get(2).Width = 73.0!
            ' Checked and unchecked images come from the form's resource file, with a separate
            ' pair for each checkbox column.
            CheckBoxCellType1.Picture.False = CType(resources.GetObject("resource.False"), System.Drawing.Image)
            CheckBoxCellType1.Picture.True = CType(resources.GetObject("resource.True"), System.Drawing.Image)
            SprSpreadHeaders_Sheet1.Columns.Get(3).CellType = CheckBoxCellType1
            SprSpreadHeaders_Sheet1.Columns.Get(3).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
            SprSpreadHeaders_Sheet1.Columns.Get(3).Label = "Is Visible"
            SprSpreadHeaders_Sheet1.Columns.Get(3).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
            SprSpreadHeaders_Sheet1.Columns.Get(3).Width = 61.0!
            CheckBoxCellType2.Picture.False = CType(resources.GetObject("resource.False1"), System.Drawing.Image)
            CheckBoxCellType2.Picture.True = CType(resources.GetObject("resource.True1"), System.Drawing.Image)
            SprSpreadHeaders_Sheet1.Columns.Get(4).CellType = CheckBoxCellType2
            SprSpreadHeaders_Sheet1.Columns.Get(4).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
            SprSpreadHeaders_Sheet1.Columns.Get(4).Label = "Can Focus"
            SprSpreadHeaders_Sheet1.Columns.Get(4).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
            SprSpreadHeaders_Sheet1.Columns.Get(4).Width = 61.0!
            CheckBoxCellType3.Picture.False = CType(resources.GetObject("resource.False2"), System.Drawing.Image)
            CheckBoxCellType3.Picture.True = CType(resources.GetObject("resource.True2"), System.Drawing.Image)
            SprSpreadHeaders_Sheet1.Columns.Get(5).CellType = CheckBoxCellType3
            SprSpreadHeaders_Sheet1.Columns.Get(5).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
            SprSpreadHeaders_Sheet1.Columns.Get(5).Label = "Locked"
            SprSpreadHeaders_Sheet1.Columns.Get(5).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
            SprSpreadHeaders_Sheet1.Columns.Get(5).Width = 61.0!
            SprSpreadHeaders_Sheet1.Columns.Get(6).CellType = CheckBoxCellType3
            SprSpreadHeaders_Sheet1.Columns.Get(6).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
            SprSpreadHeaders_Sheet1.Columns.Get(6).Label = "ReSizable"
            SprSpreadHeaders_Sheet1.Columns.Get(6).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
            SprSpreadHeaders_Sheet1.Columns.Get(6).Width = 61.0!
            SprSpreadHeaders_Sheet1.RowHeader.Columns.Default.Resizable = False
            SprSpreadHeaders_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Entry point called by the owning form before the dialog is used. The layout list is built
    ''' only when the target's active sheet has at least one column, and with none it stays empty
    ''' and no snapshot is taken. Any exception closes the form.
    ''' </summary>
    Public Function GetSpreadColumns(ByVal ActiveFrm As DevExpress.XtraEditors.XtraForm, ByVal ModuleName As String, ByRef SpreadControl As FpSpread, Optional ByVal DontMoveColumns As Hashtable = Nothing, Optional ByVal LockedColumns As Hashtable = Nothing, Optional ByVal SkipColumns As Hashtable = Nothing) As Boolean
        Try
            Frm_Initial = ActiveFrm
            Settingname_initial = ModuleName
            SpreadControl_Initial = New FpSpread()
            ' Afterwards the field refers to the caller's own spread, so the width changes made in
            ' BtnUpdate appear on the grid the caller shows.
            SpreadControl_Initial = SpreadControl
            DontMovecolumns_Initial = DontMoveColumns
            Skipcolumns_Initial = SkipColumns
            LockedColumns_Initial = LockedColumns
            SprSpreadHeaders_Sheet1.RowCount = 0
            If SpreadControl.ActiveSheet.ColumnCount > 0 Then
                ' Row j of the list describes column j of the target's active sheet.
                SprSpreadHeaders_Sheet1.RowCount = SpreadControl.ActiveSheet.ColumnCount
                SprSpreadHeaders.Visible = True
                MyHeaderid = New Hashtable
                LoadHeaderDetailsinHashTable(MyHeaderid, Me.SprSpreadHeaders)
                ' Both identifying columns are locked so that only the attribute columns can be
                ' edited.
                SprSpreadHeaders_Sheet1.Columns(GetHeaderIndex("Column No", MyHeaderid)).Locked = True
                SprSpreadHeaders_Sheet1.Columns(GetHeaderIndex("Column Name", MyHeaderid)).Locked = True
                HT = New Hashtable
                For j As Integer = 0 To SpreadControl.ActiveSheet.ColumnCount - 1
                    HT.Add(SpreadControl.ActiveSheet.Columns(j).Label.ToString(), j)
                    ' A column that cannot be resized is kept as a zero-height hidden row. It
                    ' still carries its name and flags into the snapshot and the saved record, but
                    ' gets no Column No. Later loops treat "height above 0 and visible" as meaning
                    ' a user-editable row.
                    If Not SpreadControl.ActiveSheet.Columns(j).Resizable Then
                        SprSpreadHeaders_Sheet1.Rows(j).Height = 0
                        SprSpreadHeaders_Sheet1.Rows(j).Visible = False
                    Else
                        ' Zero-based for now. For three resizable columns this writes 0, 1 and 2,
                        ' and SetColumnNo later rewrites them as 1, 2 and 3.
                        SprSpreadHeaders_Sheet1.Cells(j, GetHeaderIndex("Column No", MyHeaderid)).Text = j
                    End If
                    SprSpreadHeaders_Sheet1.Cells(j, GetHeaderIndex("Column Name", MyHeaderid)).Text = SpreadControl.ActiveSheet.Columns(j).Label.ToString()
                    'put rowcolors for dont move columns , locked columns
                    If Not DontMovecolumns_Initial Is Nothing AndAlso DontMovecolumns_Initial.ContainsValue(SprSpreadHeaders_Sheet1.Cells(j, GetHeaderIndex("Column Name", MyHeaderid)).Text) Then
                        ' Dont-move columns are painted red, and their visibility, focus, lock and
                        ' resize checkboxes are locked so their state cannot change from this
                        ' dialog.
                        SprSpreadHeaders_Sheet1.Cells(j, GetHeaderIndex("Column Name", MyHeaderid)).ForeColor = Color.Red
                        SprSpreadHeaders_Sheet1.Cells(j, GetHeaderIndex("Is Visible", MyHeaderid)).ForeColor = Color.Red
                        SprSpreadHeaders_Sheet1.Cells(j, GetHeaderIndex("Is Visible", MyHeaderid)).Locked = True
                        SprSpreadHeaders_Sheet1.Cells(j, GetHeaderIndex("Can Focus", MyHeaderid)).ForeColor = Color.Red
                        SprSpreadHeaders_Sheet1.Cells(j, GetHeaderIndex("Can Focus", MyHeaderid)).Locked = True
                        SprSpreadHeaders_Sheet1.Cells(j, GetHeaderIndex("Locked", MyHeaderid)).ForeColor = Color.Red
                        SprSpreadHeaders_Sheet1.Cells(j, GetHeaderIndex("Locked", MyHeaderid)).Locked = True
                        SprSpreadHeaders_Sheet1.Cells(j, GetHeaderIndex("Resizable", MyHeaderid)).Locked = True
                    End If
                    ' Columns in the locked table get a blue row, and only their Locked checkbox
                    ' is fixed.
                    If Not LockedColumns_Initial Is Nothing Then
                        If LockedColumns_Initial.ContainsValue(SprSpreadHeaders_Sheet1.Cells(j, GetHeaderIndex("Column Name", MyHeaderid)).Text) Then
                            SprSpreadHeaders_Sheet1.Rows(j).ForeColor = Color.Blue
                            SprSpreadHeaders_Sheet1.Cells(j, GetHeaderIndex("Locked", MyHeaderid)).Locked = True
                        End If
                    End If
                    ' The target's current width, written as text into the numeric Width cell.
                    SprSpreadHeaders_Sheet1.Cells(j, GetHeaderIndex("Width", MyHeaderid)).Text = SpreadControl.ActiveSheet.Columns(j).Width
                    ' Each of the four flag checkboxes mirrors the matching property of target
                    ' column j.
                    If SpreadControl.ActiveSheet.Columns(j).Visible Then
                        SprSpreadHeaders_Sheet1.Cells(j, GetHeaderIndex("Is Visible", MyHeaderid)).Value = True
                    Else
                        SprSpreadHeaders_Sheet1.Cells(j, GetHeaderIndex("Is Visible", MyHeaderid)).Value = False
                    End If
                    If SpreadControl.ActiveSheet.Columns(j).CanFocus Then
                        SprSpreadHeaders_Sheet1.Cells(j, GetHeaderIndex("Can Focus", MyHeaderid)).Value = True
                    Else
                        SprSpreadHeaders_Sheet1.Cells(j, GetHeaderIndex("Can Focus", MyHeaderid)).Value = False
                    End If

                    If SpreadControl.ActiveSheet.Columns(j).Locked Then
                        SprSpreadHeaders_Sheet1.Cells(j, GetHeaderIndex("Locked", MyHeaderid)).Value = True
                    Else
                        SprSpreadHeaders_Sheet1.Cells(j, GetHeaderIndex("Locked", MyHeaderid)).Value = False
                    End If
                    If SpreadControl.ActiveSheet.Columns(j).Resizable Then
                        SprSpreadHeaders_Sheet1.Cells(j, GetHeaderIndex("Resizable", MyHeaderid)).Value = True
                    Else
                        SprSpreadHeaders_Sheet1.Cells(j, GetHeaderIndex("Resizable", MyHeaderid)).Value = False
                    End If

                Next
                ' Cloned after every row is filled and before renumbering, so the snapshot keeps
                ' the zero-based Column No values. This copy is the baseline for filtering, for
                ' restoring after a vetoed drag, and for saving.
                InitialSpread_Sheet1 = SprSpreadHeaders.ActiveSheet.Clone
                SetColumnNo(Me.SprSpreadHeaders)
            End If

        Catch ex As Exception
            ' Any failure while building the list closes the dialog.
            Me.Close()
        End Try

    End Function
    ''' <summary>
    ''' Merges the edits into the snapshot, stores the snapshot as one record, applies the widths to
    ''' the target grid and then disposes the form. It uses its own connection rather than the
    ''' ModCon opened at load.
    ''' </summary>
    Private Sub BtnUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnUpdate.Click
        Try
            Dim con As IDbConnection
            con = GetConnection()
            con.Open()
            ' Equal row counts mean no search filter is narrowing the list. In that case the
            ' edited sheet, including any order changed by dragging, simply becomes the new
            ' snapshot.
            If SprSpreadHeaders_Sheet1.RowCount = InitialSpread_Sheet1.RowCount Then
                InitialSpread_Sheet1 = SprSpreadHeaders_Sheet1.Clone
            Else
                ' A filtered list is merged back by name. Each list row is matched to the first
                ' snapshot row with the same Column Name, and its five values are copied across.
                ' Snapshot rows that are not shown keep their values, and the order of the
                ' filtered rows is not carried over.
                For j1 As Integer = 0 To SprSpreadHeaders_Sheet1.RowCount - 1
                    For jj1 As Integer = 0 To InitialSpread_Sheet1.RowCount - 1
                        ' Hidden zero-height rows (non-resizable columns) are never merged, so
                        ' their snapshot values stay as first loaded.
                        If SprSpreadHeaders_Sheet1.Rows(j1).Height > 0 And SprSpreadHeaders_Sheet1.Rows(j1).Visible Then
                            If SprSpreadHeaders_Sheet1.Cells(j1, GetHeaderIndex("Column Name", MyHeaderid)).Text = InitialSpread_Sheet1.Cells(jj1, GetHeaderIndex("Column Name", MyHeaderid)).Text Then
                                InitialSpread_Sheet1.Cells(jj1, GetHeaderIndex("Width", MyHeaderid)).Value = SprSpreadHeaders_Sheet1.Cells(j1, GetHeaderIndex("Width", MyHeaderid)).Value
                                InitialSpread_Sheet1.Cells(jj1, GetHeaderIndex("Locked", MyHeaderid)).Value = SprSpreadHeaders_Sheet1.Cells(j1, GetHeaderIndex("Locked", MyHeaderid)).Value
                                InitialSpread_Sheet1.Cells(jj1, GetHeaderIndex("Is Visible", MyHeaderid)).Value = SprSpreadHeaders_Sheet1.Cells(j1, GetHeaderIndex("Is Visible", MyHeaderid)).Value
                                InitialSpread_Sheet1.Cells(jj1, GetHeaderIndex("Can Focus", MyHeaderid)).Value = SprSpreadHeaders_Sheet1.Cells(j1, GetHeaderIndex("Can Focus", MyHeaderid)).Value
                                InitialSpread_Sheet1.Cells(jj1, GetHeaderIndex("Resizable", MyHeaderid)).Value = SprSpreadHeaders_Sheet1.Cells(j1, GetHeaderIndex("Resizable", MyHeaderid)).Value
                                Exit For
                            End If
                        End If
                    Next
                Next
            End If
            Try
                Dim I As Integer
                Dim sh As SheetView
                Dim sspreadheaderInfo1 As Global.Fennoren.DShopaid.Data4Sql.SpreadHeaderInfo
                Dim temps1, tempw1, templ1, templst1, tempv1, Wherecond As String
                temps1 = ""
                tempw1 = ""
                templ1 = ""
                templst1 = ""
                tempv1 = ""
                sh = InitialSpread_Sheet1
                ' Columns whose label is a key in the skip table are left out of all five strings.
                ' Everything else is written in snapshot row order, so the i-th entry of each
                ' string belongs to the same column.
                If Not Skipcolumns_Initial Is Nothing Then
                    For i = 0 To sh.RowCount - 1
                        If Not Skipcolumns_Initial.Contains(sh.Cells(i, GetHeaderIndex("Column Name", MyHeaderid)).Text) Then
                            ' Flags are written as 1 or 0, and CBool on an empty cell gives False.
                            ' Example: rows Code (width 80, locked, visible, focusable) and Name
                            ' (width 120, unlocked, visible, not focusable) produce "Code|Name",
                            ' "80|120", "1|0", "1|1" and "1|0". The Resizable flag is not part of
                            ' the stored record.
                            temps1 = temps1 + sh.Cells(i, GetHeaderIndex("Column Name", MyHeaderid)).Text + "|"
                            ' Val turns a blank or non-numeric width into 0 here, while the branch
                            ' below appends the raw cell value.
                            tempw1 = tempw1 & Val(sh.Cells(i, GetHeaderIndex("Width", MyHeaderid)).Value) & "|"
                            templ1 = templ1 & IIf(CBool(sh.Cells(i, GetHeaderIndex("Locked", MyHeaderid)).Value), "1", "0") + "|"
                            templst1 = templst1 & IIf(CBool(sh.Cells(i, GetHeaderIndex("Is Visible", MyHeaderid)).Value), "1", "0") + "|"
                            tempv1 = tempv1 & IIf(CBool(sh.Cells(i, GetHeaderIndex("Can Focus", MyHeaderid)).Value), "1", "0") + "|"
                        End If
                    Next
                Else
                    For i = 0 To sh.RowCount - 1
                        temps1 = temps1 & sh.Cells(i, GetHeaderIndex("Column Name", MyHeaderid)).Value & "|"
                        tempw1 = tempw1 & sh.Cells(i, GetHeaderIndex("Width", MyHeaderid)).Value & "|"
                        templ1 = templ1 & IIf(CBool(sh.Cells(i, GetHeaderIndex("Locked", MyHeaderid)).Value), "1", "0") + "|"
                        templst1 = templst1 & IIf(CBool(sh.Cells(i, GetHeaderIndex("Is Visible", MyHeaderid)).Value), "1", "0") + "|"
                        tempv1 = tempv1 & IIf(CBool(sh.Cells(i, GetHeaderIndex("Can Focus", MyHeaderid)).Value), "1", "0") + "|"
                    Next
                End If
                sh = Nothing

                ' Strips the trailing separator. If no row was written, the string is empty and
                ' Mid with a length of -1 throws. The inner catch then swallows that, nothing is
                ' stored, and the form is still disposed.
                temps1 = Mid(temps1, 1, Len(temps1) - 1)
                tempw1 = Mid(tempw1, 1, Len(tempw1) - 1)
                templ1 = Mid(templ1, 1, Len(templ1) - 1)
                templst1 = Mid(templst1, 1, Len(templst1) - 1)
                tempv1 = Mid(tempv1, 1, Len(tempv1) - 1)
                ' Selects the record by module name and the target spread's control name. Single
                ' quotes are doubled so the values stay inside the SQL string literals.
                Wherecond = "ModuleName = '" & Replace(Settingname_initial, "'", "''") & "' and SpreadName = '" & Replace(SpreadControl_Initial.Name.ToString(), "'", "''") & "'"
                ' Loads the existing record for this module and spread. Only
                ' SpreadHeaderInfoNotFoundException leads to building a new one, and any other
                ' exception goes to the catch after the save.
                Try
                    sspreadheaderInfo1 = New Global.Fennoren.DShopaid.Data4Sql.SpreadHeaderInfo(Wherecond, con, Nothing, False)
                Catch ex As Global.Fennoren.DShopaid.SpreadHeaderInfoNotFoundException
                    ' A new record gets its two key fields here, while an existing one already has
                    ' them.
                    sspreadheaderInfo1 = New Global.Fennoren.DShopaid.Data4Sql.SpreadHeaderInfo(con, Nothing)
                    With sspreadheaderInfo1
                        .ModuleName = Settingname_initial
                        .SpreadName = SpreadControl_Initial.Name.ToString()
                    End With
                End Try
                ' All five strings replace the stored values together before Update is called.
                With sspreadheaderInfo1
                    .ColumnIndexes = temps1
                    .ColumnWidth = tempw1
                    .LockedColumn = templ1
                    .VisibleColumn = templst1
                    .CanFocusColumn = tempv1
                    .Update()
                End With
                ' Pushes each snapshot width onto the target column with the same label. Only the
                ' first label match is used, and snapshot rows without a matching label are
                ' ignored.
                For j As Integer = 0 To InitialSpread_Sheet1.RowCount - 1
                    For jj As Integer = 0 To SpreadControl_Initial.ActiveSheet.ColumnCount - 1
                        If SpreadControl_Initial.ActiveSheet.Columns(jj).Label = InitialSpread_Sheet1.Cells(j, GetHeaderIndex("Column Name", MyHeaderid)).Text Then
                            ' The Width cell value is assigned straight to the column width.
                            SpreadControl_Initial.ActiveSheet.Columns(jj).Width = InitialSpread_Sheet1.Cells(j, GetHeaderIndex("Width", MyHeaderid)).Value
                            IIf(CBool(InitialSpread_Sheet1.Cells(j, GetHeaderIndex("Locked", MyHeaderid)).Value), SpreadControl_Initial.ActiveSheet.Columns(jj).Locked, Not SpreadControl_Initial.ActiveSheet.Columns(jj).Locked)
                            IIf(CBool(InitialSpread_Sheet1.Cells(j, GetHeaderIndex("Can Focus", MyHeaderid)).Value), SpreadControl_Initial.ActiveSheet.Columns(jj).CanFocus, Not SpreadControl_Initial.ActiveSheet.Columns(jj).CanFocus)
                            IIf(CBool(InitialSpread_Sheet1.Cells(j, GetHeaderIndex("Is Visible", MyHeaderid)).Value), SpreadControl_Initial.ActiveSheet.Columns(jj).Visible, Not SpreadControl_Initial.ActiveSheet.Columns(jj).Visible)
                            Exit For
                        End If
                    Next
                Next
                ' Called only after the record has been updated.
                GetSpreadSetting(Settingname_initial, SpreadControl_Initial, con)
                Dim LoadHeader As New Hashtable
                LoadHeaderDetailsinHashTable(LoadHeader, SpreadControl_Initial)
            Catch ex As Exception

            End Try
            ' Runs whether or not saving succeeded, because errors in the save block are swallowed
            ' above.
            Me.Dispose()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub SprSearch_ButtonClicked(ByVal sender As System.Object, ByVal e As FarPoint.Win.Spread.EditorNotifyEventArgs) Handles SprSearch.ButtonClicked
    End Sub
    ''' <summary>
    ''' Rebuilds the list from the snapshot on every edit of the search cell, so filtering always
    ''' starts from the full set of columns and not from the previous result.
    ''' </summary>
    Private Sub SprSearch_EditChange(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.EditorNotifyEventArgs) Handles SprSearch.EditChange
        Try
            ' Nothing to filter until GetSpreadColumns has produced a non-empty snapshot.
            If InitialSpread_Sheet1.RowCount = 0 Then Exit Sub
            Dim j1 As Integer
            ' Clears the list and its styling before the matching rows are appended.
            DefaultSpreadSetting()
            SprSpreadHeaders_Sheet1.RowCount = 0
            j1 = 1
            With InitialSpread_Sheet1
                For i As Integer = 0 To InitialSpread_Sheet1.RowCount - 1
                    ' Case-insensitive word-start match on the name in column 1, with the search
                    ' text trimmed. Typing "qty" keeps "Qty Sold" and "Order Qty" but not
                    ' "OrderQty". An empty search matches every name, because StartsWith("") is
                    ' true.
                    If .Cells(i, 1).Text.ToString().ToUpper().StartsWith(SprSearch_Sheet1.Cells(0, 0).Text.ToUpper().Trim()) Or .Cells(i, 1).Text.ToString().ToUpper().Contains(" " + SprSearch_Sheet1.Cells(0, 0).Text.ToUpper().Trim()) Then
                        SprSpreadHeaders_Sheet1.RowCount += 1
                        ' Numbered from 1 by position in the filtered list, not by the column's
                        ' position in the target.
                        SprSpreadHeaders_Sheet1.Cells(SprSpreadHeaders_Sheet1.RowCount - 1, GetHeaderIndex("Column No", MyHeaderid)).Text = j1
                        j1 += 1
                        SprSpreadHeaders_Sheet1.Cells(SprSpreadHeaders_Sheet1.RowCount - 1, GetHeaderIndex("Column Name", MyHeaderid)).Text = .Cells(i, GetHeaderIndex("Column Name", MyHeaderid)).Text
                        ' Copies the snapshot height, so rows for non-resizable columns come back
                        ' with zero height.
                        SprSpreadHeaders_Sheet1.Rows(SprSpreadHeaders_Sheet1.RowCount - 1).Height = .Rows(i).Height
                        ' Reapplies the same red and blue markings as GetSpreadColumns, because
                        ' DefaultSpreadSetting removed them.
                        If Not DontMovecolumns_Initial Is Nothing AndAlso DontMovecolumns_Initial.ContainsValue(SprSpreadHeaders_Sheet1.Cells(SprSpreadHeaders_Sheet1.RowCount - 1, GetHeaderIndex("Column Name", MyHeaderid)).Text) Then
                            SprSpreadHeaders_Sheet1.Cells(SprSpreadHeaders_Sheet1.RowCount - 1, GetHeaderIndex("Column Name", MyHeaderid)).ForeColor = Color.Red
                            SprSpreadHeaders_Sheet1.Cells(SprSpreadHeaders_Sheet1.RowCount - 1, GetHeaderIndex("Is Visible", MyHeaderid)).ForeColor = Color.Red
                            SprSpreadHeaders_Sheet1.Cells(SprSpreadHeaders_Sheet1.RowCount - 1, GetHeaderIndex("Is Visible", MyHeaderid)).Locked = True
                            SprSpreadHeaders_Sheet1.Cells(SprSpreadHeaders_Sheet1.RowCount - 1, GetHeaderIndex("Can Focus", MyHeaderid)).ForeColor = Color.Red
                            SprSpreadHeaders_Sheet1.Cells(SprSpreadHeaders_Sheet1.RowCount - 1, GetHeaderIndex("Can Focus", MyHeaderid)).Locked = True
                            SprSpreadHeaders_Sheet1.Cells(SprSpreadHeaders_Sheet1.RowCount - 1, GetHeaderIndex("Locked", MyHeaderid)).ForeColor = Color.Red
                            SprSpreadHeaders_Sheet1.Cells(SprSpreadHeaders_Sheet1.RowCount - 1, GetHeaderIndex("Locked", MyHeaderid)).Locked = True
                        End If
                        If Not LockedColumns_Initial Is Nothing Then
                            If LockedColumns_Initial.ContainsValue(SprSpreadHeaders_Sheet1.Cells(SprSpreadHeaders_Sheet1.RowCount - 1, GetHeaderIndex("Column Name", MyHeaderid)).Text) Then
                                SprSpreadHeaders_Sheet1.Rows(SprSpreadHeaders_Sheet1.RowCount - 1).ForeColor = Color.Blue
                                SprSpreadHeaders_Sheet1.Cells(SprSpreadHeaders_Sheet1.RowCount - 1, GetHeaderIndex("Locked", MyHeaderid)).Locked = True
                            End If
                        End If
                        ' Values come from the snapshot, so edits made in the list but not yet
                        ' merged by BtnUpdate are lost when the filter changes.
                        SprSpreadHeaders_Sheet1.Cells(SprSpreadHeaders_Sheet1.RowCount - 1, GetHeaderIndex("Width", MyHeaderid)).Text = .Cells(i, GetHeaderIndex("Width", MyHeaderid)).Value
                        SprSpreadHeaders_Sheet1.Cells(SprSpreadHeaders_Sheet1.RowCount - 1, GetHeaderIndex("Is Visible", MyHeaderid)).Text = .Cells(i, GetHeaderIndex("Is Visible", MyHeaderid)).Value
                        SprSpreadHeaders_Sheet1.Cells(SprSpreadHeaders_Sheet1.RowCount - 1, GetHeaderIndex("Can Focus", MyHeaderid)).Text = .Cells(i, GetHeaderIndex("Can Focus", MyHeaderid)).Value
                        SprSpreadHeaders_Sheet1.Cells(SprSpreadHeaders_Sheet1.RowCount - 1, GetHeaderIndex("Locked", MyHeaderid)).Text = .Cells(i, GetHeaderIndex("Locked", MyHeaderid)).Value
                        SprSpreadHeaders_Sheet1.Cells(SprSpreadHeaders_Sheet1.RowCount - 1, GetHeaderIndex("Resizable", MyHeaderid)).Text = .Cells(i, GetHeaderIndex("Resizable", MyHeaderid)).Value
                    End If
                Next
            End With
        Catch ex As Exception
            XtraMessageBox.Show(Me, FormatErrorMessage(ex, ErrorMsgFormat.XtraMessageBox), msgheader, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
        End Try

    End Sub
    ''' <summary>
    ''' Renumbers the Column No cells of the given spread's active sheet. Errors are ignored.
    ''' </summary>
    Sub SetColumnNo(ByVal spreadCtrl As FpSpread)
        Try
            Dim ViewSp As SheetView
            Dim i As Integer
            ViewSp = spreadCtrl.ActiveSheet
            i = 1
            For k As Integer = 0 To ViewSp.RowCount - 1
                ' Only rows that are visible and have height get a number, counting up from 1.
                ' Hidden rows keep whatever Column No text they already had.
                If ViewSp.Rows(k).Visible And ViewSp.Rows(k).Height > 0 Then
                    ViewSp.Cells(k, GetHeaderIndex("Column No", MyHeaderid)).Text = i
                    i = i + 1
                End If
            Next
            ViewSp = Nothing

        Catch ex As Exception
        End Try
    End Sub
    Private Sub SprSearch_CellClick(ByVal sender As System.Object, ByVal e As FarPoint.Win.Spread.CellClickEventArgs) Handles SprSearch.CellClick
    End Sub
    Private Sub SprSpreadHeaders_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles SprSpreadHeaders.Enter
        SetFocusIndicator(sender)
    End Sub
    Private Sub SprSpreadHeaders_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles SprSpreadHeaders.Leave
        ReSetFocusIndicator(sender)
    End Sub

    ''' <summary>
    ''' Besides the focus indicator, this sets horizontal cursor movement for the search spread.
    ''' </summary>
    Private Sub SprSearch_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles SprSearch.Enter
        SetFocusIndicator(sender)
        SetCursorMovementForSpread(sender, ORIENTATION.HORIZONTAL)
    End Sub
    Private Sub SprSearch_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles SprSearch.Leave
        ReSetFocusIndicator(sender)
    End Sub

    Private Sub SprSpreadHeaders_RowDragMove(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.DragMoveEventArgs) Handles SprSpreadHeaders.RowDragMove
        Try
            With SprSpreadHeaders_Sheet1
                ' Captured before a possible cancel.
                OrigHieght = .Rows(e.Index).Height
                OrigVisible = .Rows(e.Index).Visible
                ' A drag that starts on a dont-move column is cancelled before the row moves.
                ' Without a dont-move table, every row can be dragged.
                If Not DontMovecolumns_Initial Is Nothing Then
                    If DontMovecolumns_Initial.ContainsValue(.Cells(e.Index, GetHeaderIndex("Column Name", MyHeaderid)).Text) Then
                        e.Cancel = True
                    End If
                End If
            End With
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Runs after a row has been dropped. It checks the snapshot row at the drop index, and if that
    ''' position belongs to a dont-move column, the drag is undone. Example: if snapshot row 3 is a
    ''' dont-move column, dropping any row at index 3 rebuilds the list in snapshot order. Nothing
    ''' happens here without a dont-move table.
    ''' </summary>
    Private Sub SprSpreadHeaders_RowDragMoveCompleted(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.DragMoveCompletedEventArgs) Handles SprSpreadHeaders.RowDragMoveCompleted
        Try
            If Not DontMovecolumns_Initial Is Nothing Then
                With InitialSpread_Sheet1
                    If DontMovecolumns_Initial.ContainsValue(.Cells(e.ToIndex, GetHeaderIndex("Column Name", MyHeaderid)).Text) Then
                        ' Restores the list from the snapshot, including hidden rows, colours,
                        ' locks and values. The dropped order is discarded.
                        DefaultSpreadSetting()
                        For i As Integer = 0 To InitialSpread_Sheet1.RowCount - 1
                            SprSpreadHeaders_Sheet1.RowCount = SprSpreadHeaders_Sheet1.RowCount + 1
                            SprSpreadHeaders_Sheet1.Rows(i).Height = .Rows(i).Height
                            ' Zero-height snapshot rows, which are the non-resizable columns, are
                            ' hidden again.
                            If .Rows(i).Height = 0.0F Then
                                SprSpreadHeaders_Sheet1.Rows(i).Visible = False
                            End If
                            SprSpreadHeaders_Sheet1.Cells(SprSpreadHeaders_Sheet1.RowCount - 1, GetHeaderIndex("Column No", MyHeaderid)).Text = .Cells(i, GetHeaderIndex("Column No", MyHeaderid)).Value
                            SprSpreadHeaders_Sheet1.Cells(SprSpreadHeaders_Sheet1.RowCount - 1, GetHeaderIndex("Column Name", MyHeaderid)).Text = .Cells(i, GetHeaderIndex("Column Name", MyHeaderid)).Value

                            If DontMovecolumns_Initial.ContainsValue(SprSpreadHeaders_Sheet1.Cells(SprSpreadHeaders_Sheet1.RowCount - 1, GetHeaderIndex("Column Name", MyHeaderid)).Text) Then
                                SprSpreadHeaders_Sheet1.Cells(SprSpreadHeaders_Sheet1.RowCount - 1, GetHeaderIndex("Column Name", MyHeaderid)).ForeColor = Color.Red
                                SprSpreadHeaders_Sheet1.Cells(SprSpreadHeaders_Sheet1.RowCount - 1, GetHeaderIndex("Is Visible", MyHeaderid)).ForeColor = Color.Red
                                SprSpreadHeaders_Sheet1.Cells(SprSpreadHeaders_Sheet1.RowCount - 1, GetHeaderIndex("Is Visible", MyHeaderid)).Locked = True
                                SprSpreadHeaders_Sheet1.Cells(SprSpreadHeaders_Sheet1.RowCount - 1, GetHeaderIndex("Can Focus", MyHeaderid)).ForeColor = Color.Red
                                SprSpreadHeaders_Sheet1.Cells(SprSpreadHeaders_Sheet1.RowCount - 1, GetHeaderIndex("Can Focus", MyHeaderid)).Locked = True
                                SprSpreadHeaders_Sheet1.Cells(SprSpreadHeaders_Sheet1.RowCount - 1, GetHeaderIndex("Locked", MyHeaderid)).ForeColor = Color.Red
                                SprSpreadHeaders_Sheet1.Cells(SprSpreadHeaders_Sheet1.RowCount - 1, GetHeaderIndex("Locked", MyHeaderid)).Locked = True
                            End If
                            ' Row i and the last row are the same here, because one row is
                            ' appended per snapshot row starting from an empty sheet.
                            If Not LockedColumns_Initial Is Nothing AndAlso LockedColumns_Initial.ContainsValue(SprSpreadHeaders_Sheet1.Cells(SprSpreadHeaders_Sheet1.RowCount - 1, GetHeaderIndex("Column Name", MyHeaderid)).Text) Then
                                SprSpreadHeaders_Sheet1.Rows(i).ForeColor = Color.Blue
                                SprSpreadHeaders_Sheet1.Cells(i, GetHeaderIndex("Locked", MyHeaderid)).Locked = True
                            End If
                            SprSpreadHeaders_Sheet1.Cells(SprSpreadHeaders_Sheet1.RowCount - 1, GetHeaderIndex("Width", MyHeaderid)).Text = .Cells(i, GetHeaderIndex("Width", MyHeaderid)).Value
                            SprSpreadHeaders_Sheet1.Cells(SprSpreadHeaders_Sheet1.RowCount - 1, GetHeaderIndex("Is Visible", MyHeaderid)).Text = .Cells(i, GetHeaderIndex("Is Visible", MyHeaderid)).Value
                            SprSpreadHeaders_Sheet1.Cells(SprSpreadHeaders_Sheet1.RowCount - 1, GetHeaderIndex("Can Focus", MyHeaderid)).Text = .Cells(i, GetHeaderIndex("Can Focus", MyHeaderid)).Value
                            SprSpreadHeaders_Sheet1.Cells(SprSpreadHeaders_Sheet1.RowCount - 1, GetHeaderIndex("Locked", MyHeaderid)).Text = .Cells(i, GetHeaderIndex("Locked", MyHeaderid)).Value
                            SprSpreadHeaders_Sheet1.Cells(SprSpreadHeaders_Sheet1.RowCount - 1, GetHeaderIndex("ReSizable", MyHeaderid)).Text = .Cells(i, GetHeaderIndex("Resizable", MyHeaderid)).Value
                        Next
                        ' Replaces the zero-based Column No values copied from the snapshot with a
                        ' 1-based count of the visible rows.
                        SetColumnNo(SprSpreadHeaders)
                    Else
                        ' For an accepted drop, every row gets height 20 and visibility then
                        ' follows only the ReSizable checkbox. A row whose ReSizable box the user
                        ' cleared therefore disappears after the next accepted drag.
                        SprSpreadHeaders_Sheet1.Rows(0, SprSpreadHeaders_Sheet1.RowCount - 1).Height = 20
                        For i As Integer = 0 To SprSpreadHeaders_Sheet1.RowCount - 1
                            If SprSpreadHeaders_Sheet1.Cells(i, GetHeaderIndex("ReSizable", MyHeaderid)).Value Then
                                SprSpreadHeaders_Sheet1.Rows(i).Visible = True
                            Else
                                SprSpreadHeaders_Sheet1.Rows(i).Visible = False
                            End If
                        Next
                    End If
                End With
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub SimpleButton1_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SimpleButton1.Click
        Try
            ' The confirmation defaults to No, and deleting needs the form to be reopened because
            ' the current grid keeps its layout.
            If XtraMessageBox.Show(Me, "Do You Want to Delete The SpreadSetting [Reload The Form Required.]", msgheader, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                Try
                    Dim temp As String
                    Dim DelHeaderInfo As Global.Fennoren.DShopaid.Data4Sql.SpreadHeaderInfo
                    ' Uses the same module name and spread name key as BtnUpdate, with doubled
                    ' quotes, but runs on UserCon rather than on a connection opened here.
                    temp = "ModuleName ='" & Replace(Settingname_initial, "'", "''") & "' And SpreadName = '" & Replace(SpreadControl_Initial.Name, "'", "''") & "'"
                    DelHeaderInfo = New Global.Fennoren.DShopaid.Data4Sql.SpreadHeaderInfo(temp, UserCon, Nothing, False)
                    DelHeaderInfo.Delete()
                    XtraMessageBox.Show(Me, "Structure Deleted Successfully-[ReOpen The Form Required.]", msgheader, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                    ' Reached only after a successful delete. When no stored record exists, the
                    ' not-found exception is swallowed and the form stays open with no message.
                    Me.Close()
                Catch ex As Global.Fennoren.DShopaid.SpreadHeaderInfoNotFoundException

                End Try
            Else
                ' Declining puts the cursor on the Width cell of the first list row.
                SprSpreadHeaders_Sheet1.SetActiveCell(0, 2)
                SprSpreadHeaders.Focus()
            End If
        Catch ex As Exception
        Finally
        End Try
    End Sub

End Class
