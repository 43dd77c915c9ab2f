' Shows a popup list of lookup rows that match what the user is typing into a text editor or a
' spread cell, and writes the chosen row back into that control. The shared Ctrl flag selects the
' target: 0 for a plain text control (held in Util.ACctrl), 1 for a spread (held in Util.AcSpCtrl,
' cell at Util.SpreadRowIndex and the active column). ShowSpreadList, ShowList and ShowProdList
' fill and place the list. AutoSuggestBox4Spread runs a per-master stored procedure with the typed
' text as a LIKE pattern, sizes columns from AutolistWidth and shows the shared FSpreadList form.
' Once the list is up, the FpAutoList key and click handlers commit a row (column 1 as text,
' column 0 as Tag), cancel, edit the typed text and re-query, page product results, or switch the
' search column. IsShowing, Ds4Autolist, SearchMode, SearchColumn and SearchName carry state
' between these calls, and every commit or cancel path resets IsShowing and drops Ds4Autolist.
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.LookAndFeel
Imports Fennoren
Imports Fennoren.DShopaid
Imports Fennoren.DShopaid.Data4Sql
Imports Fennoren.Win.ShopaidExceptions
Imports Fennoren.win.DShopaid.Maintainence
Imports System.ComponentModel
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win.Spread.Model
Imports FarPoint.Win
Imports Fennoren.Utility.AssemblyLast

Partial Public Class SpreadList
    Inherits DevExpress.XtraEditors.XtraForm
    Public Ev As MyEvent
    ''' <summary>
    ''' When set, Ev2 is invoked with a synthetic Enter KeyEventArgs after a row is committed from
    ''' the keyboard; Backspace re-queries pass Nothing in its place.
    ''' </summary>
    Public Ev2 As MyEvent2
    ''' <summary>
    ''' Text control remembered by ShowSpreadList; the Backspace branch of FpAutoList_KeyPress reads
    ''' this instance field to decide whether to hide, while the other paths read Util.ACctrl.
    ''' </summary>
    Private ACctrl As Control
    ''' <summary>
    ''' Spread remembered by ShowList only; FpAutoList_KeyPress uses it to re-activate the target
    ''' cell when the target sheet has no rows.
    ''' </summary>
    Private AcSpCtrl As FarPoint.Win.Spread.FpSpread
    Private SpreadHeaderColor As New GradientTextCellType
    ''' <summary>
    ''' The M_ fields hold the arguments AutoSuggestBox4Spread received when it created this
    ''' instance; the Backspace, typing and paging paths pass them back into
    ''' Util.ShowAutoSuggestBox4Spread so each re-query repeats the original search settings.
    ''' </summary>
    Public M_Activefrm As DevExpress.XtraEditors.XtraForm
    Public M_Activectrl As FarPoint.Win.Spread.FpSpread
    Public M_X As Short
    Public M_Y As Short
    Public M_Master As AUTOLISTMASTER
    Public M_RowIndex As Integer
    Public M_RowTag As Boolean = False
    Public M_Ev As MyEvent = Nothing
    Public M_Ev2 As MyEvent2 = Nothing
    Public M_ExtraParam As MyParameterCollection = Nothing
    Public M_ExtraParamWithSign As MyParameterCollection = Nothing
    Public M_AutoCorrect As Boolean
    Public M_AssignExtraInfo As MyParameterCollection
    Public M_DB As String = ""
    Public M_MultiOrgProduct As Boolean = False
    Public M_Style As ORIENTATION
    ''' <summary>
    ''' Shared, so every SpreadList instance shows errors under the same caption, which the Load
    ''' handler sets.
    ''' </summary>
    Public Shared DevExMessageBox As DevExpress.XtraEditors.XtraMessageBox
    ''' <summary>
    ''' Caption for error boxes; it holds Nothing until the first form instance has loaded.
    ''' </summary>
    Public Shared msgheader As String
    ''' <summary>
    ''' Shared by the Up and Down paging paths in FpAutoList_KeyUp: the first key-up at the list
    ''' edge only sets it, and the second clears it and turns the page.
    ''' </summary>
    Dim Keycheck As Boolean
    Public Event KeyEvents As EventHandler
    ''' <summary>
    ''' Width recorded by SpreadList_Activated and restored by SpreadList_Load.
    ''' </summary>
    Dim nSprWidth As Integer

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Re-applies the recorded grid width to the grid and the form, then picks the error caption.
    ''' </summary>
    Private Sub SpreadList_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            FpAutoList.Invalidate()
            ' nSprWidth stays 0 until Activated has run once, so on a first load the designer
            ' width is kept; the form is made 2 wider than the grid.
            If nSprWidth > 0 Then
                FpAutoList.Width = nSprWidth
                Width = nSprWidth + 2
            End If
            ' Or evaluates both comparisons; a PackageId of 1 or 6 picks the DE caption, and any
            ' other value picks the RE caption.
            If Util.PackageId = 1 Or Util.PackageId = 6 Then
                msgheader = "Shopaid.Net-DE"
            Else
                msgheader = "Shopaid.Net-RE"
            End If
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show(Util.FormatErrorMessage(ex, ErrorMsgFormat.Detailed), msgheader, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
        End Try
    End Sub
    ''' <summary>
    ''' Fills the list from Util.AutoList and places the shared FSpreadList form under a text
    ''' control. Widths are set on this instance's grid but the form sized and shown is FSpreadList,
    ''' so the sizes reach the shown form only when this instance is FSpreadList. ColWidth is read
    ''' by integer keys starting at 1, and exceptions go to the caller.
    ''' </summary>
    Public Sub ShowSpreadList(ByVal AssignField As String, ByVal SearchField As String, ByVal UniqueField As String, ByVal Tname As String, ByVal Criteria As String, ByVal Activectrl As Control, ByVal Activefrm As DevExpress.XtraEditors.XtraForm, ByRef ColWidth As Hashtable)
        Dim DtTemp As DataTable
        Dim i As Integer
        Dim j As Integer
        Dim Nrows As Integer
        Try
            ' Ctrl = 0 tells FpAutoList_KeyPress and FpAutoList_CellDoubleClick to write the pick
            ' into Util.ACctrl rather than into a spread cell.
            Ctrl = 0
            ' When Util.AutoList returns no rows, the only effect is that the grid is hidden; the
            ' form is neither moved nor shown.
            DtTemp = Util.AutoList(AssignField, SearchField, UniqueField, Tname, Criteria)
            If DtTemp.Rows.Count > 0 Then
                FpAutoList.Visible = True
                FpAutoList.DataSource = DtTemp
                ' A new MDIForm is created on each call, and only its Location is read below as
                ' the origin for the popup's screen position.
                FMDIForm = New MDIForm
                ACctrl = Activectrl
                Util.ACctrl = TryCast(Activectrl, DevExpress.XtraEditors.TextEdit)
                FpAutoList.Width = 0

                ' 25 is the row-header width that holds the serial numbers written below.
                FpAutoList.ActiveSheet.RowHeader.Columns(0).Width = 25
                ' Column i takes the width stored under key i+1, and the grid width is the running
                ' sum; for keys {1:80, 2:200} the columns become 80 and 200 wide and the grid 280
                ' wide. A missing key returns Nothing, which converts to a width of 0.
                For i = 0 To ColWidth.Count - 1
                    FpAutoList.Sheets(0).Columns(i).Width = ColWidth.Item(i + 1)
                    FpAutoList.Width = FpAutoList.Width + ColWidth.Item(i + 1)
                Next
                ' More than 10 rows numbers only the first 9, while 10 or fewer numbers every row;
                ' 25 rows get 1 to 9, and exactly 10 rows get 1 to 10.
                If DtTemp.Rows.Count > 10 Then
                    Nrows = 9
                Else
                    Nrows = DtTemp.Rows.Count
                End If
                ' These header numbers are the ones FpAutoList_KeyDown maps to NumPad1 to NumPad9
                ' when serial numbers are shown.
                For i = 0 To Nrows - 1
                    FpAutoList.ActiveSheet.RowHeader.Cells(i, 0).Text = i + 1
                Next i
                ' The form takes the grid's size, so the grid width summed above sets the popup
                ' width.
                FSpreadList.Height = FSpreadList.FpAutoList.Height
                FSpreadList.Width = FSpreadList.FpAutoList.Width
                FSpreadList.StartPosition = FormStartPosition.Manual
                ' For a control placed directly on the form, Top = MDI Y + form Y + 84 + control Y
                ' + 25; for example, 0 + 10 + 84 + 100 + 25 = 219. Inside a container, the
                ' container's Y is also added, but only one parent level is counted.
                If Activectrl.Parent.Name = Activefrm.Name Then
                    FSpreadList.Top = FMDIForm.Location.Y + Activefrm.Location.Y + 84 + Activectrl.Location.Y + 25
                Else
                    FSpreadList.Top = FMDIForm.Location.Y + Activefrm.Location.Y + 84 + Activectrl.Location.Y + Activectrl.Parent.Location.Y + 25
                End If
                ' Left follows the same rule with 5 in place of 84 and no trailing 25, again
                ' adding only the immediate parent's X when the control is nested.
                If Activectrl.Parent.Name = Activefrm.Name Then
                    FSpreadList.Left = FMDIForm.Location.X + 5 + Activefrm.Location.X + Activectrl.Location.X
                Else
                    FSpreadList.Left = FMDIForm.Location.X + 5 + Activefrm.Location.X + Activectrl.Location.X + Activectrl.Parent.Location.X
                End If
                ' The popup is made a child of this form's MDI parent and kept on top, then focus
                ' returns to Activectrl so that typing continues in the source control.
                FSpreadList.MdiParent = Me.MdiParent
                FSpreadList.BringToFront()
                FSpreadList.TopMost = True
                FSpreadList.Show()
                Activectrl.Focus()
            Else
                ' An empty result leaves IsShowing and SpreadRowIndex as they were, unlike
                ' ShowProdList, which resets both.
                FpAutoList.Visible = False
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Spread version of ShowSpreadList: Ctrl becomes 1, the target is remembered both in AcSpCtrl
    ''' and in Util.AcSpCtrl, and the caller supplies the position offsets instead of deriving them
    ''' from a control's location.
    ''' </summary>
    Public Sub ShowList(ByVal AssignField As String, ByVal SearchField As String, ByVal UniqueField As String, ByVal Tname As String, ByVal Criteria As String, ByVal Activectrl As FarPoint.Win.Spread.FpSpread, ByVal Activefrm As DevExpress.XtraEditors.XtraForm, ByRef ColWidth As Hashtable, ByVal PosX As Short, ByVal PosY As Short)
        Dim DtTemp As DataTable
        Dim i As Integer
        Dim j As Integer
        Dim Nrows As Integer
        Try
            ' Ctrl = 1 routes commits to the cell at Util.SpreadRowIndex in the target spread's
            ' active column.
            Ctrl = 1
            DtTemp = Util.AutoList(AssignField, SearchField, UniqueField, Tname, Criteria)
            If DtTemp.Rows.Count > 0 Then
                FpAutoList.Visible = True
                FpAutoList.DataSource = DtTemp
                FMDIForm = New MDIForm
                ' Both references are kept because FpAutoList_KeyPress reads AcSpCtrl for the
                ' empty-sheet case and Util.AcSpCtrl everywhere else.
                AcSpCtrl = Activectrl
                Util.AcSpCtrl = Activectrl
                FpAutoList.Width = 0

                ' The row-header width is set after the loop here; it is not added to
                ' FpAutoList.Width in either order.
                For i = 0 To ColWidth.Count - 1
                    FpAutoList.Sheets(0).Columns(i).Width = ColWidth.Item(i + 1)
                    FpAutoList.Width = FpAutoList.Width + ColWidth.Item(i + 1)
                Next
                FpAutoList.ActiveSheet.RowHeader.Columns(0).Width = 25
                If DtTemp.Rows.Count > 10 Then
                    Nrows = 9
                Else
                    Nrows = DtTemp.Rows.Count
                End If
                For i = 0 To Nrows - 1
                    FpAutoList.ActiveSheet.RowHeader.Cells(i, 0).Text = i + 1
                Next i
                FSpreadList.Height = FSpreadList.FpAutoList.Height
                FSpreadList.Width = FSpreadList.FpAutoList.Width
                FSpreadList.StartPosition = FormStartPosition.Manual
                ' PosX is added to Top and PosY to Left; with MDI Y 0, form Y 10 and PosX 150, Top
                ' is 0 + 10 + 84 + 150 = 244.
                FSpreadList.Top = FMDIForm.Location.Y + Activefrm.Location.Y + 84 + PosX
                FSpreadList.Left = FMDIForm.Location.X + 5 + Activefrm.Location.X + PosY
                FSpreadList.MdiParent = Me.MdiParent
                FSpreadList.BringToFront()
                FSpreadList.TopMost = True
                ' The row count is set explicitly to the number of fetched rows after binding.
                FSpreadList.FpAutoList.ActiveSheet.RowCount = DtTemp.Rows.Count
                FSpreadList.Show()
                Activectrl.Focus()
            Else
                FpAutoList.Visible = False
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    Public Sub ShowProdList(ByVal Activectrl As FarPoint.Win.Spread.FpSpread, ByVal Activefrm As DevExpress.XtraEditors.XtraForm, ByRef ColWidth As Hashtable, ByVal PosX As Short, ByVal PosY As Short, Optional ByVal ProcedureName As Boolean = False, Optional ByVal ProcedureValue As String = Nothing)
        Dim ds As DataSet
        Dim DtTemp As DataTable
        Dim i As Integer
        Dim j As Integer
        Dim Nrows As Integer
        Try
            Ctrl = 1
            ' ProcedureValue "Para" becomes the pattern "Para%", so only names starting with that
            ' text are returned.
            If ProcedureName = True Then
                ds = Util.GetDataSet4StoredProcedure("dsp_ProductsList", ProcedureValue + "%", "@Pname")
                DtTemp = ds.Tables(0)
            Else
                ' With no name given, the same procedure lists every product.
                ds = Util.GetDataSet4StoredProcedure("dsp_ProductsList", "%", "@Pname")
                DtTemp = ds.Tables(0)
            End If
            ' Only the first table of the returned DataSet is bound.
            If DtTemp.Rows.Count > 0 Then
                FpAutoList.Visible = True
                FpAutoList.DataSource = DtTemp
                FMDIForm = New MDIForm
                ' Only Util.AcSpCtrl is set here; the instance field AcSpCtrl keeps whatever
                ' ShowList last stored.
                Util.AcSpCtrl = Activectrl
                FpAutoList.Width = 0

                For i = 0 To ColWidth.Count - 1
                    FpAutoList.ActiveSheet.Columns(i).Width = ColWidth.Item(i + 1)
                    FpAutoList.Width = FpAutoList.Width + ColWidth.Item(i + 1)
                Next
                FpAutoList.ActiveSheet.RowHeader.Columns(0).Width = 25
                If DtTemp.Rows.Count > 10 Then
                    Nrows = 9
                Else
                    Nrows = DtTemp.Rows.Count
                End If
                For i = 0 To Nrows - 1
                    FpAutoList.ActiveSheet.RowHeader.Cells(i, 0).Text = i + 1
                Next i
                ' The same extra 27 is added by AutoSuggestBox4Spread when serial numbers are
                ' shown.
                FpAutoList.Width = FpAutoList.Width + 27
                FSpreadList.Height = FSpreadList.FpAutoList.Height
                FSpreadList.Width = FSpreadList.FpAutoList.Width
                FSpreadList.StartPosition = FormStartPosition.Manual
                FSpreadList.Top = FMDIForm.Location.Y + Activefrm.Location.Y + 84 + PosX
                FSpreadList.Left = FMDIForm.Location.X + 5 + Activefrm.Location.X + PosY
                ' The MDI parent comes from the freshly created MDIForm instance, where ShowList
                ' uses this form's own MdiParent.
                FSpreadList.MdiParent = FMDIForm.MdiParent
                FSpreadList.BringToFront()
                FSpreadList.FpAutoList.ActiveSheet.RowCount = DtTemp.Rows.Count
                FSpreadList.Show()
                ' Focus goes back to the target spread so that typing keeps going into its cell.
                Util.AcSpCtrl.Focus()
            Else
                ' With no products, the shared list state is reset to "not showing" at row 0
                ' before this form is hidden.
                IsShowing = False
                SpreadRowIndex = 0
                Me.Hide()
                GC.Collect()
            End If
        Catch ex As Exception
            ' Errors are shown rather than rethrown, so callers of this method never receive an
            ' exception from it.
            DevExpress.XtraEditors.XtraMessageBox.Show(Util.FormatErrorMessage(ex, ErrorMsgFormat.Detailed), msgheader, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
        End Try
    End Sub
    Private Sub FpAutoList_EditChange(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.EditorNotifyEventArgs) Handles FpAutoList.EditChange
    End Sub
    ''' <summary>
    ''' Handles characters typed while the list grid has focus. Enter commits the active list row,
    ''' Escape clears the target, Backspace trims the target text and re-queries, and any other
    ''' character is appended and re-queried. The target is a text control or a spread cell
    ''' according to Ctrl, and the callbacks run only on Enter.
    ''' </summary>
    Sub FpAutoList_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles FpAutoList.KeyPress
        Try
            ' Sends focus back to the target spread when its sheet is empty or SpreadRowIndex lies
            ' past its last row; any exception here ends the handler silently, before the Tag
            ' reset below.
            Try
                If Ctrl = 1 Then
                    If Util.AcSpCtrl.ActiveSheet.RowCount <= 0 Then
                        AcSpCtrl.ActiveSheet.SetActiveCell(AcSpCtrl.ActiveSheet.ActiveRowIndex, AcSpCtrl.ActiveSheet.ActiveColumnIndex)
                        AcSpCtrl.Focus()
                    End If
                    If Util.SpreadRowIndex > Util.AcSpCtrl.ActiveSheet.RowCount - 1 Then
                        Util.AcSpCtrl.ActiveSheet.SetActiveCell(Util.AcSpCtrl.ActiveSheet.ActiveRowIndex, AcSpCtrl.ActiveSheet.ActiveColumnIndex)
                        Util.AcSpCtrl.Focus()
                    End If
                End If
            Catch ex As Exception
                Exit Sub
            End Try
            ' Every key clears the stored key first, so the target holds a Tag only after an Enter
            ' commit writes a new one.
            If Ctrl = 1 Then Util.AcSpCtrl.ActiveSheet.Cells(Util.SpreadRowIndex, Util.AcSpCtrl.ActiveSheet.ActiveColumnIndex).Tag = "" Else Util.ACctrl.Tag = ""

            ' Enter (character 13) joins column 1 (the display text) and column 0 (the key) with
            ' ";:" and splits them again; "Paracetamol 500" and "1043" give sTemp(0) =
            ' "Paracetamol 500" and sTemp(1) = "1043".
            If Asc(e.KeyChar) = 13 Then
                Dim sTemp As Object
                ' ";:" is removed only from the display text, so a display value that contains the
                ' separator still splits into exactly two parts.
                sTemp = Replace(FpAutoList.Sheets(0).Cells(FpAutoList.ActiveSheet.ActiveRowIndex, 1).Text, ";:", "")
                sTemp = sTemp & ";:" & FpAutoList.Sheets(0).Cells(FpAutoList.ActiveSheet.ActiveRowIndex, 0).Text
                sTemp = Split(sTemp, ";:")

                If Ctrl = 0 Then
                    ' HideSpreadList is True only while the picked text is written into the
                    ' control, and it is lowered again right after.
                    Util.ACctrl.Tag = sTemp(1)
                    Util.HideSpreadList = True
                    Util.ACctrl.Text = sTemp(0)
                    Util.HideSpreadList = False
                    Util.IsShowing = False
                    If Not Util.Ds4Autolist Is Nothing Then Util.Ds4Autolist = Nothing
                    Util.SpreadRowIndex = 0
                    ' Each callback is invoked with an Enter key, only when it was supplied.
                    If Not Ev Is Nothing Then Ev.Invoke(sender, New KeyPressEventArgs(ChrW(Keys.Enter)))
                    If Not Ev2 Is Nothing Then Ev2.Invoke(sender, New KeyEventArgs(Keys.Enter))

                    ' The text-control path hides and collects; the spread path below hides
                    ' without GC.Collect.
                    Me.Hide()
                    GC.Collect()
                Else
                    If Ctrl = 1 Then
                        ' The Tag and Text go to the cell at SpreadRowIndex in the target's active
                        ' column, which is not necessarily the target's active row.
                        Util.AcSpCtrl.ActiveSheet.Cells(Util.SpreadRowIndex, Util.AcSpCtrl.ActiveSheet.ActiveColumnIndex).Tag = sTemp(1)
                        Util.HideSpreadList = True
                        Util.AcSpCtrl.ActiveSheet.Cells(Util.SpreadRowIndex, Util.AcSpCtrl.ActiveSheet.ActiveColumnIndex).Text = sTemp(0)

                        ' The search-field note that AutoSuggestBox4Spread placed on the cell is
                        ' hidden once a value is committed.
                        Util.AcSpCtrl.ActiveSheet.Cells(Util.SpreadRowIndex, Util.AcSpCtrl.ActiveSheet.ActiveColumnIndex).NoteStyle = FarPoint.Win.Spread.NoteStyle.ShowNoNotes
                        ' Each M_AssignExtraInfo item copies one more column of the chosen list
                        ' row into the target spread; its name is a FieldId looked up in
                        ' MasterAutolist for M_Master, and one connection serves the whole loop
                        ' and is disposed by Using.
                        If Not M_AssignExtraInfo Is Nothing Then
                            Using conn As IDbConnection = GetConnection()
                            conn.Open()
                            Dim eVal As MyParameter
                            For Each eVal In M_AssignExtraInfo
                                Dim AutoListFld As MasterAutolist
                                ' A FieldId without a MasterAutolist row raises
                                ' MasterAutolistNotFoundException, which is caught per item so the
                                ' remaining items still run; any other exception leaves the loop
                                ' and goes to the outer handlers.
                                Try
                                    AutoListFld = New MasterAutolist("Formid = " & M_Master & " and  FieldId=" & eVal.ParameterName, conn, Nothing, False)
                                    Dim cTemp As Object = Split(eVal.parameterValue, ",")
                                    Dim CheckedValue As Boolean = False
                                    Dim rowInd As Integer
                                    Dim colInd As Integer
                                    ' The value "5" targets column 5 of the SpreadRowIndex row;
                                    ' "3,5" targets row 3, column 5; and "3,5,1" targets the same
                                    ' cell but sets CheckedValue.
                                    If UBound(cTemp) = 0 Then
                                        rowInd = SpreadRowIndex
                                        colInd = CInt(cTemp(0))
                                    Else
                                        rowInd = CInt(cTemp(0))
                                        colInd = CInt(cTemp(1))
                                        If UBound(cTemp) = 2 Then
                                            If Val(cTemp(2)) = 1 Then CheckedValue = True
                                        End If
                                    End If
                                    Dim ntmp As Integer
                                    ' Source column in the list: for products, 13 when
                                    ' FixedProductAutoList holds and PackageId is 1 or 6,
                                    ' otherwise FieldOrder - 2; for other masters, FieldOrder - 1.
                                    ' FieldOrder 4 gives column 2 for products and column 3
                                    ' otherwise.
                                    If M_Master = AUTOLISTMASTER.PRODUCT Then
                                        If FixedProductAutoList And (PackageId = 1 Or PackageId = 6) Then
                                            ntmp = 13
                                        Else
                                            ntmp = AutoListFld.FieldOrder - 2
                                        End If
                                    Else
                                        ntmp = AutoListFld.FieldOrder - 1
                                    End If
                                    ' A third part equal to 1 stores the list value in the target
                                    ' cell's Tag; otherwise it becomes the cell's Value.
                                    If CheckedValue Then
                                        Util.AcSpCtrl.ActiveSheet.Cells(rowInd, colInd).Tag = FpAutoList.Sheets(0).Cells(FpAutoList.ActiveSheet.ActiveRowIndex, ntmp).Value
                                    Else
                                        Util.AcSpCtrl.ActiveSheet.Cells(rowInd, colInd).Value = FpAutoList.Sheets(0).Cells(FpAutoList.ActiveSheet.ActiveRowIndex, ntmp).Value
                                    End If
                                Catch ex As MasterAutolistNotFoundException
                                End Try
                            Next
                            End Using
                        End If
                        ' The edit-mode settings reverse those AutoSuggestBox4Spread applied while
                        ' the list was open, so the committed cell leaves permanent editing and
                        ' the next typing replaces its text.
                        Util.HideSpreadList = False
                        Util.IsShowing = False
                        If Not Util.Ds4Autolist Is Nothing Then Util.Ds4Autolist = Nothing
                        Util.AcSpCtrl.EditModePermanent = False
                        Util.AcSpCtrl.EditModeReplace = True
                        Util.AcSpCtrl.ActiveSheet.Cells(Util.SpreadRowIndex, Util.AcSpCtrl.ActiveSheet.ActiveColumnIndex).NoteStyle = FarPoint.Win.Spread.NoteStyle.ShowNoNotes
                        ' Callbacks fire after the extra columns are written, so handlers see the
                        ' filled cells.
                        If Not Ev Is Nothing Then Ev.Invoke(sender, New KeyPressEventArgs(ChrW(Keys.Enter)))
                        If Not Ev2 Is Nothing Then Ev2.Invoke(sender, New KeyEventArgs(Keys.Enter))

                        Me.Hide()
                    End If
                End If
            Else
                ' Escape (character 27) clears both text and Tag of a text control but only the
                ' Tag of a spread cell, and it does not hide the list; hiding on Escape is done by
                ' FpAutoList_KeyUp.
                If Asc(e.KeyChar) = 27 Then
                    If Ctrl = 0 Then
                        Util.ACctrl.Tag = ""
                        Util.ACctrl.Text = ""
                    Else
                        Util.AcSpCtrl.ActiveSheet.Cells(Util.SpreadRowIndex, Util.AcSpCtrl.ActiveSheet.ActiveColumnIndex).Tag = ""
                    End If
                    GC.Collect()
                    Util.AcSpCtrl.ActiveSheet.Cells(Util.SpreadRowIndex, Util.AcSpCtrl.ActiveSheet.ActiveColumnIndex).NoteStyle = FarPoint.Win.Spread.NoteStyle.ShowNoNotes
                Else
                    ' Backspace (character 8) trims one character from the target; failures
                    ' anywhere in this branch are swallowed.
                    If Asc(e.KeyChar) = 8 Then
                        Try
                            If Ctrl = 0 Then
                                If Util.ACctrl.Text.Length > 0 Then Util.ACctrl.Text = Util.ACctrl.Text.Substring(0, Util.ACctrl.Text.Length - 1)

                                ' The emptiness test reads the instance field ACctrl, which only
                                ' ShowSpreadList sets.
                                If ACctrl.Text.Length <= 0 Then Me.Hide()
                            Else
                                ' The spread path trims the cell at the target's active row, not
                                ' at SpreadRowIndex.
                                If Util.AcSpCtrl.ActiveSheet.Cells(Util.AcSpCtrl.ActiveSheet.ActiveRowIndex, Util.AcSpCtrl.ActiveSheet.ActiveColumnIndex).Text.Length > 0 Then
                                    Util.AcSpCtrl.ActiveSheet.Cells(Util.AcSpCtrl.ActiveSheet.ActiveRowIndex, Util.AcSpCtrl.ActiveSheet.ActiveColumnIndex).Text = Util.AcSpCtrl.ActiveSheet.Cells(Util.AcSpCtrl.ActiveSheet.ActiveRowIndex, Util.AcSpCtrl.ActiveSheet.ActiveColumnIndex).Text.Substring(0, Util.AcSpCtrl.ActiveSheet.Cells(Util.AcSpCtrl.ActiveSheet.ActiveRowIndex, Util.AcSpCtrl.ActiveSheet.ActiveColumnIndex).Text.Length - 1)
                                    If Not Util.AcSpCtrl.ActiveSheet.Cells(Util.AcSpCtrl.ActiveSheet.ActiveRowIndex, Util.AcSpCtrl.ActiveSheet.ActiveColumnIndex).Text = "" Then
                                        ' Non-empty text re-runs the search with the stored M_
                                        ' settings and Nothing for Ev2, while empty text hides the
                                        ' list and its note.
                                        Util.ShowAutoSuggestBox4Spread(M_Activefrm, M_Activectrl, M_X, M_Y, M_Master, M_RowIndex, M_RowTag, M_Ev, M_ExtraParam, Nothing, M_AutoCorrect, M_Style, M_AssignExtraInfo, M_ExtraParamWithSign, M_DB, M_MultiOrgProduct, TaxType.All)
                                    Else
                                        Me.Hide()
                                        Util.AcSpCtrl.ActiveSheet.Cells(Util.SpreadRowIndex, Util.AcSpCtrl.ActiveSheet.ActiveColumnIndex).NoteStyle = FarPoint.Win.Spread.NoteStyle.ShowNoNotes
                                    End If
                                End If
                            End If
                            ' Repaints so that the serial numbers follow the refreshed rows.
                            If Globe.ShowSerialNumberInAutoList Then FpAutoList.Invalidate()
                        Catch ex As Exception
                        End Try
                    Else
                        ' Any other character is appended to the target text; only the spread path
                        ' re-queries here, passing Ev2 along with the stored settings.
                        If Ctrl = 0 Then
                            Util.ACctrl.Text = Util.ACctrl.Text & e.KeyChar
                        Else
                            Util.AcSpCtrl.ActiveSheet.Cells(Util.AcSpCtrl.ActiveSheet.ActiveRowIndex, Util.AcSpCtrl.ActiveSheet.ActiveColumnIndex).Text = Util.AcSpCtrl.ActiveSheet.Cells(Util.AcSpCtrl.ActiveSheet.ActiveRowIndex, Util.AcSpCtrl.ActiveSheet.ActiveColumnIndex).Text & e.KeyChar
                            Util.ShowAutoSuggestBox4Spread(M_Activefrm, M_Activectrl, M_X, M_Y, M_Master, M_RowIndex, M_RowTag, M_Ev, M_ExtraParam, Ev2, M_AutoCorrect, M_Style, M_AssignExtraInfo, M_ExtraParamWithSign, M_DB, M_MultiOrgProduct, TaxType.All)
                        End If
                    End If
                End If
            End If
        Catch ex As System.ApplicationException
            ' Both handlers lower HideSpreadList so that a failure in the middle of a commit does
            ' not leave it raised, and they report the error only when the key was Enter; other
            ' keys fail silently.
            Util.HideSpreadList = False
            If Asc(e.KeyChar) = 13 Then DevExpress.XtraEditors.XtraMessageBox.Show(Util.FormatErrorMessage(ex, ErrorMsgFormat.Detailed), msgheader, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
        Catch ex As Exception
            Util.HideSpreadList = False
            If Asc(e.KeyChar) = 13 Then DevExpress.XtraEditors.XtraMessageBox.Show(Util.FormatErrorMessage(ex, ErrorMsgFormat.Detailed), msgheader, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
        End Try

    End Sub

    ''' <summary>
    ''' Double-click commits the active list row. For a text control it repeats the Enter commit
    ''' without invoking the callbacks; for a spread it calls FpAutoList_KeyPress with a synthetic
    ''' Enter, so extra-info assignment and callbacks run there too.
    ''' </summary>
    Public Sub FpAutoList_CellDoubleClick(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.CellClickEventArgs) Handles FpAutoList.CellDoubleClick
        Try
            Dim sTemp As Object
            sTemp = Replace(FpAutoList.Sheets(0).Cells(FpAutoList.ActiveSheet.ActiveRowIndex, 1).Text, ";:", "")
            sTemp = sTemp & ";:" & FpAutoList.Sheets(0).Cells(FpAutoList.ActiveSheet.ActiveRowIndex, 0).Text
            sTemp = Split(sTemp, ";:")
            If Ctrl = 0 Then
                Util.ACctrl.Tag = sTemp(1)
                Util.HideSpreadList = True
                ' Text is blanked first and then set, so the control's text passes through empty
                ' even when the picked name equals the current text.
                Util.ACctrl.Text = ""
                Util.ACctrl.Text = sTemp(0)
                Util.HideSpreadList = False
                Util.IsShowing = False
                If Not Util.Ds4Autolist Is Nothing Then Util.Ds4Autolist = Nothing
                Util.SpreadRowIndex = 0
                Me.Hide()
                GC.Collect()
            Else
                ' Other Ctrl values do nothing on double-click.
                If Ctrl = 1 Then
                    Dim keyEvent As New KeyPressEventArgs(ChrW(Keys.Enter))
                    FpAutoList_KeyPress(sender, keyEvent)
                    Me.Hide()
                End If
            End If
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show(Util.FormatErrorMessage(ex, ErrorMsgFormat.Detailed), msgheader, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
        End Try
    End Sub

    ''' <summary>
    ''' Two jobs on key release. For product lists with FixedProductAutoListOnly9, Up, Down, PageUp
    ''' and PageDown page through results by re-querying with Util.nPageUpDownValue. Otherwise the
    ''' handler deals with Escape, Ctrl+digit search-column switching, or renumbering of the visible
    ''' rows.
    ''' </summary>
    Public Sub FpAutoList_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles FpAutoList.KeyUp
        Try
            ' Paging applies only to the product master while the list is showing and a target
            ' spread is set.
            If M_Master = AUTOLISTMASTER.PRODUCT Then
                If FixedProductAutoListOnly9 Then
                    If e.KeyCode = Keys.Down Or e.KeyCode = Keys.Next Or e.KeyCode = Keys.Up Or e.KeyCode = Keys.Prior Then
                        If Not Util.AcSpCtrl Is Nothing Then Util.AcSpCtrl.EditModePermanent = False
                        If IsShowing Then 'Here we are showing the AutoCorrectFS
                            If Not Util.AcSpCtrl Is Nothing Then
                                ' Pages are counted from 1: PageUp on page 1 does nothing, and
                                ' PageDown always adds a page.
                                If e.KeyCode = Keys.Prior Then
                                    If Util.nPageUpDownValue = 1 Then
                                        Exit Sub
                                    Else
                                        Util.nPageUpDownValue = Util.nPageUpDownValue - 1
                                    End If
                                ElseIf e.KeyCode = Keys.Next Then
                                    Util.nPageUpDownValue = Util.nPageUpDownValue + 1
                                ElseIf e.KeyCode = Keys.Down Then
                                    ' Down pages only when the active row is the last one and the
                                    ' list has at least 9 rows; with 5 rows, or with the cursor
                                    ' above the last row, the key is left to the grid.
                                    If (FSpreadList.FpAutoList.ActiveSheet.ActiveRowIndex <> FSpreadList.FpAutoList.ActiveSheet.RowCount - 1 Or FSpreadList.FpAutoList.ActiveSheet.RowCount - 1 < 8) Then Exit Sub

                                    ' Moving onto the last row arms Keycheck without paging, and a
                                    ' further Down while still on that row clears it and loads the
                                    ' next page; the Up edge works the same way at row 0.
                                    If Keycheck = False Then
                                        Keycheck = True
                                        Exit Sub
                                    Else
                                        Keycheck = False
                                        Util.nPageUpDownValue = Util.nPageUpDownValue + 1
                                    End If

                                ElseIf e.KeyCode = Keys.Up Then
                                    ' Up pages back only from the first row, and never below page
                                    ' 1.
                                    If FSpreadList.FpAutoList.ActiveSheet.ActiveRowIndex <> 0 Then Exit Sub
                                    If Util.nPageUpDownValue = 1 Then
                                        Exit Sub
                                    Else
                                        If Keycheck = False Then
                                            Keycheck = True
                                            Exit Sub
                                        Else
                                            Keycheck = False
                                            Util.nPageUpDownValue = Util.nPageUpDownValue - 1
                                        End If
                                    End If
                                End If
                                ' The key is marked handled before the list is reloaded for the
                                ' new page.
                                e.Handled = True

                                ' The re-query reads the settings stored on the shared FSpreadList
                                ' rather than on this instance, and it passes Nothing for the
                                ' extra filter.
                                Util.ShowAutoSuggestBox4SpreadProduct2(M_Activefrm, Util.AcSpCtrl, MyForms.FSpreadList.M_X, MyForms.FSpreadList.M_Y, AUTOLISTMASTER.PRODUCT, MyForms.FSpreadList.M_RowIndex, MyForms.FSpreadList.M_RowTag, _
                                                                       MyForms.FSpreadList.M_Ev, Nothing, MyForms.FSpreadList.M_Ev2, MyForms.FSpreadList.M_AutoCorrect, MyForms.FSpreadList.M_Style, MyForms.FSpreadList.M_AssignExtraInfo, MyForms.FSpreadList.M_ExtraParamWithSign, MyForms.FSpreadList.M_DB, _
                                                                                          MyForms.FSpreadList.M_MultiOrgProduct, TaxType.All, Util.nPageUpDownValue)
                                ' A paged list is shown at a fixed height of 220.
                                MyForms.FSpreadList.FpAutoList.Height = 220
                                MyForms.FSpreadList.Height = 220
                            Else
                                Exit Sub
                            End If
                        End If
                    End If
                End If
            End If

            ' On Escape, a text control loses its Tag only when AutoCorrect is set and its text is
            ' empty. A spread target leaves permanent edit mode, has its text and Tag blanked when
            ' AutoCorrect is set, and gets its cell at SpreadRowIndex re-activated and focused.
            If e.KeyCode = Keys.Escape Then
                If Ctrl = 0 Then
                    If M_AutoCorrect Then
                        If Util.ACctrl.Text = "" Then
                            Util.ACctrl.Tag = ""
                        End If
                    End If
                Else
                    Util.AcSpCtrl.EditModePermanent = False
                    If M_AutoCorrect Then
                        Util.AcSpCtrl.ActiveSheet.Cells(Util.SpreadRowIndex, Util.AcSpCtrl.ActiveSheet.ActiveColumnIndex).Text = ""
                        Util.AcSpCtrl.ActiveSheet.Cells(Util.SpreadRowIndex, Util.AcSpCtrl.ActiveSheet.ActiveColumnIndex).Tag = ""
                    End If
                    Util.AcSpCtrl.ActiveSheet.SetActiveCell(Util.SpreadRowIndex, Util.AcSpCtrl.ActiveSheet.ActiveColumnIndex)
                    Util.AcSpCtrl.Focus()
                    Util.SetFocusIndicator(Util.AcSpCtrl)

                End If

                ' Every Escape ends with the list marked not showing, the cached result dropped
                ' and the form hidden.
                Util.IsShowing = False
                If Not Util.Ds4Autolist Is Nothing Then Util.Ds4Autolist = Nothing
                Me.Hide()
                GC.Collect()
                If Not Util.AcSpCtrl Is Nothing Then Util.AcSpCtrl.ActiveSheet.Cells(Util.SpreadRowIndex, Util.AcSpCtrl.ActiveSheet.ActiveColumnIndex).NoteStyle = FarPoint.Win.Spread.NoteStyle.ShowNoNotes

            Else
                ' iTotalRow counts the rows from the top visible row to the end of the list.
                Dim iSearchcolumn As Integer
                ' The viewport is read from row viewport 0 of the grid.
                Dim iTotalRow As Integer = FpAutoList.ActiveSheet.RowCount - FpAutoList.GetViewportTopRow(0)

                ' Ctrl+NumPad1 to NumPad9 (codes 97 to 105) or Ctrl+1 to 9 (codes 49 to 57)
                ' selects the Nth visible list column as the search column; digit 0 is excluded by
                ' the strict comparisons.
                If (e.KeyCode > 96 And e.KeyCode <= 105 And e.Control) Or (e.KeyCode > 48 And e.KeyCode <= 57 And e.Control) Then
                    With FpAutoList.ActiveSheet
                        ' Zero-width columns are skipped when counting. With widths
                        ' [0,120,0,80,60], Ctrl+2 lands on column 3; if N exceeds the visible
                        ' count, the loop ends with iSearchcolumn equal to that count.
                        For i As Integer = 0 To .ColumnCount - 1
                            If Not .Columns(i).Width = 0 Then
                                iSearchcolumn += 1
                            End If

                            If e.KeyCode > 96 Then
                                If e.KeyCode - 96 = iSearchcolumn Then
                                    iSearchcolumn = i
                                    Exit For
                                End If

                            ElseIf e.KeyCode - 48 = iSearchcolumn Then
                                iSearchcolumn = i
                                Exit For
                            End If
                        Next
                    End With

                    ' SearchMode holds the grid column index, while SearchColumn holds the digit
                    ' minus 1, so Ctrl+2 in the example above gives SearchMode 3 and SearchColumn
                    ' 1.
                    SearchMode = iSearchcolumn
                    If e.KeyCode > 96 Then
                        SearchColumn = e.KeyCode - 97
                    Else
                        SearchColumn = e.KeyCode - 49
                    End If

                    SearchName = FpAutoList.ActiveSheet.Columns(iSearchcolumn).Label
                    ' The target column's Tag becomes SearchMode + 1; AutoSuggestBox4Spread reads
                    ' a non-zero Tag there as the SearchMode of the next search.
                    If Ctrl = 1 Then Util.AcSpCtrl.ActiveSheet.Columns(Util.AcSpCtrl.ActiveSheet.ActiveColumnIndex).Tag = SearchMode + 1

                    ' The chosen column is painted red, and the list then closes with the target
                    ' cell blanked, so the next typing starts a fresh search on the new column.
                    FpAutoList.ActiveSheet.Columns(iSearchcolumn).ForeColor = Color.Red
                    Util.SearchModeChanged = True

                    If Ctrl = 1 Then Util.AcSpCtrl.ActiveSheet.Cells(Util.SpreadRowIndex, Util.AcSpCtrl.ActiveSheet.ActiveColumnIndex).Text = ""
                    If Ctrl = 1 Then Util.AcSpCtrl.ActiveSheet.Cells(Util.SpreadRowIndex, Util.AcSpCtrl.ActiveSheet.ActiveColumnIndex).Text = ""
                    Util.IsShowing = False
                    If Not Util.Ds4Autolist Is Nothing Then Util.Ds4Autolist = Nothing
                    Util.SpreadRowIndex = 0
                    If Ctrl = 1 Then Util.AcSpCtrl.ActiveSheet.Cells(Util.SpreadRowIndex, Util.AcSpCtrl.ActiveSheet.ActiveColumnIndex).NoteStyle = FarPoint.Win.Spread.NoteStyle.ShowNoNotes

                    Me.Hide()
                    GC.Collect()
                    Exit Sub
                Else
                    ' Otherwise the row headers are renumbered from the top visible row; with the
                    ' top at row 20 and 100 rows, rows 20 to 28 get the numbers 1 to 9.
                    If Globe.ShowSerialNumberInAutoList Then
                        If iTotalRow > 10 Then iTotalRow = 9

                        For i As Integer = 0 To iTotalRow - 1
                            FpAutoList.ActiveSheet.RowHeader.Cells(FpAutoList.GetViewportTopRow(0) + i, 0).ForeColor = Color.Black
                            FpAutoList.ActiveSheet.RowHeader.Cells(FpAutoList.GetViewportTopRow(0) + i, 0).Text = i + 1
                        Next i
                    End If
                End If
            End If
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show(Util.FormatErrorMessage(ex, ErrorMsgFormat.Detailed), msgheader, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
        End Try
    End Sub
    ''' <summary>
    ''' Key presses while the list is showing. With serial numbers on, NumPad1 to NumPad9 without
    ''' Ctrl commits the numbered visible row straight away; Ctrl+digit switches the search column
    ''' as in FpAutoList_KeyUp, and the row numbers are refreshed afterwards.
    ''' </summary>
    Public Sub FpAutoList_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles FpAutoList.KeyDown
        '***Arrow keys is not handled for AutoChange
        Try
            ' Nothing happens here while IsShowing is False.
            If Not Util.IsShowing Then Exit Sub

            If Globe.ShowSerialNumberInAutoList Then
                ' Both operands of each And are evaluated, so the MasterAutolist lookup by
                ' FieldOrder = SearchMode runs on every key down in this branch; number picks are
                ' disabled only when the DisableSlNoSel option is on and a product list is
                ' searching AlternateProductCode.
                If CBool(Util.GetOptionParameter(1, "DisableSlNoSel", False, False, Nothing, Nothing, Nothing)) And (M_Master = AUTOLISTMASTER.PRODUCT And (New MasterAutolist("FormID='" & AUTOLISTMASTER.PRODUCT & "' And FieldOrder='" & SearchMode & "'", Util.UserCon, Nothing, False)).FieldName = "AlternateProductCode") Then Exit Sub

                If (e.KeyCode > 96 And e.KeyCode <= 105 And Not e.Control) Then
                    If FpAutoList.ActiveSheet.RowCount > 0 Then
                        ' Numpad 1 to 9 without Ctrl picks the row carrying that serial number,
                        ' counted from the first visible row. With the viewport top at row 20,
                        ' NumPad3 selects row 22. The check below compares that row index with
                        ' RowCount.
                        If FpAutoList.GetViewportTopRow(0) + e.KeyCode - 97 > FpAutoList.ActiveSheet.RowCount - 1 Then
                            ' A number beyond the last row moves the list to its first cell
                            ' without committing anything.
                            FpAutoList.ActiveSheet.SetActiveCell(0, 0)
                            FpAutoList.Focus()
                            Exit Sub
                        End If
                        FpAutoList.ActiveSheet.ActiveRowIndex = FpAutoList.GetViewportTopRow(0) + e.KeyCode - 97

                        Dim FullItemName

                        ' Here the separator is a comma: commas are removed from the display text,
                        ' so "Crocin, 500" with key 1043 becomes "Crocin 500,1043" before the
                        ' split.
                        FullItemName = Replace(FpAutoList.Sheets(0).Cells(FpAutoList.ActiveSheet.ActiveRowIndex, 1).Text, ",", "")

                        FullItemName = FullItemName & "," & FpAutoList.Sheets(0).Cells(FpAutoList.ActiveSheet.ActiveRowIndex, 0).Text
                        FullItemName = Split(FullItemName, ",")

                        ' The commit matches the spread Enter path, except that M_AssignExtraInfo
                        ' is not applied.
                        Util.AcSpCtrl.ActiveSheet.Cells(Util.SpreadRowIndex, Util.AcSpCtrl.ActiveSheet.ActiveColumnIndex).Tag = FullItemName(1)
                        Util.HideSpreadList = True
                        Util.AcSpCtrl.ActiveSheet.Cells(Util.SpreadRowIndex, Util.AcSpCtrl.ActiveSheet.ActiveColumnIndex).Text = ""
                        Util.AcSpCtrl.ActiveSheet.Cells(Util.SpreadRowIndex, Util.AcSpCtrl.ActiveSheet.ActiveColumnIndex).Text = FullItemName(0)
                        ' The target leaves permanent edit mode, and its cell at SpreadRowIndex is
                        ' re-activated before focus returns to it.
                        Util.AcSpCtrl.EditModePermanent = False
                        Util.AcSpCtrl.ActiveSheet.SetActiveCell(Util.SpreadRowIndex, Util.AcSpCtrl.ActiveSheet.ActiveColumnIndex)
                        Util.AcSpCtrl.ActiveSheet.Cells(Util.SpreadRowIndex, Util.AcSpCtrl.ActiveSheet.ActiveColumnIndex).NoteStyle = FarPoint.Win.Spread.NoteStyle.ShowNoNotes

                        Util.AcSpCtrl.Focus()
                        Util.HideSpreadList = False
                        Util.IsShowing = False
                        If Not Util.Ds4Autolist Is Nothing Then Util.Ds4Autolist = Nothing
                        Util.SpreadRowIndex = 0
                        Me.Dispose()
                        If Not Ev Is Nothing Then Ev.Invoke(sender, New KeyPressEventArgs(ChrW(Keys.Enter)))
                        If Not Ev2 Is Nothing Then Ev2.Invoke(sender, New KeyEventArgs(Keys.Enter))

                        Me.Hide()
                        Exit Sub
                    End If
                End If
            End If

            '-----Searchcolumnh changing mechanism 
            If (e.KeyCode > 96 And e.KeyCode <= 105 And e.Control) Or (e.KeyCode > 48 And e.KeyCode <= 57 And e.Control) And Util.SpreadRowIndex >= 0 Then
                ' Same mapping as in FpAutoList_KeyUp; changes to one copy need the same change in
                ' the other.
                Dim iSearchcolumn As Integer
                With FpAutoList.ActiveSheet
                    For i As Integer = 0 To .ColumnCount - 1
                        If Not .Columns(i).Width = 0 Then
                            iSearchcolumn += 1
                        End If
                        If e.KeyCode > 96 Then
                            If e.KeyCode - 96 = iSearchcolumn Then
                                iSearchcolumn = i
                                Exit For
                            End If
                        ElseIf e.KeyCode - 48 = iSearchcolumn Then
                            iSearchcolumn = i
                            Exit For
                        End If
                    Next
                End With
                ' SearchMode is the grid column index and SearchColumn the zero-based digit, as in
                ' the key-up path.
                SearchMode = iSearchcolumn
                If e.KeyCode > 96 Then
                    SearchColumn = e.KeyCode - 97
                Else
                    SearchColumn = e.KeyCode - 49
                End If
                SearchName = FpAutoList.ActiveSheet.Columns(iSearchcolumn).Label
                ' The stored Tag of SearchMode + 1 is what the next AutoSuggestBox4Spread call
                ' turns back into SearchMode.
                If Ctrl = 1 Then Util.AcSpCtrl.ActiveSheet.Columns(Util.AcSpCtrl.ActiveSheet.ActiveColumnIndex).Tag = SearchMode + 1

                FpAutoList.ActiveSheet.Columns(iSearchcolumn).ForeColor = Color.Red
                Util.SearchModeChanged = True

                If Ctrl = 1 Then Util.AcSpCtrl.ActiveSheet.Cells(Util.SpreadRowIndex, Util.AcSpCtrl.ActiveSheet.ActiveColumnIndex).Text = ""
                If Ctrl = 1 Then Util.AcSpCtrl.ActiveSheet.Cells(Util.SpreadRowIndex, Util.AcSpCtrl.ActiveSheet.ActiveColumnIndex).Text = ""
                Util.IsShowing = False
                If Not Util.Ds4Autolist Is Nothing Then Util.Ds4Autolist = Nothing
                Util.SpreadRowIndex = 0
                If Ctrl = 1 Then Util.AcSpCtrl.ActiveSheet.Cells(Util.SpreadRowIndex, Util.AcSpCtrl.ActiveSheet.ActiveColumnIndex).NoteStyle = FarPoint.Win.Spread.NoteStyle.ShowNoNotes

                Me.Hide()
                GC.Collect()
                Exit Sub
            Else
                ' Escape on key down only hides the target cell's note; the rest of the Escape
                ' handling happens on key up.
                If e.KeyCode = Keys.Escape Then
                    If Not Util.AcSpCtrl Is Nothing Then Util.AcSpCtrl.ActiveSheet.Cells(Util.SpreadRowIndex, Util.AcSpCtrl.ActiveSheet.ActiveColumnIndex).NoteStyle = FarPoint.Win.Spread.NoteStyle.ShowNoNotes
                End If
            End If

            ' Renumbers up to 9 (or 10) rows below the top visible row so the numbers match the
            ' NumPad mapping above.
            If Globe.ShowSerialNumberInAutoList Then
                Dim rowcountcell As Integer = FpAutoList.ActiveSheet.RowCount - FpAutoList.GetViewportTopRow(0)

                If rowcountcell > 10 Then rowcountcell = 9

                For i As Integer = 0 To rowcountcell - 1
                    FpAutoList.ActiveSheet.RowHeader.Cells(FpAutoList.GetViewportTopRow(0) + i, 0).ForeColor = Color.Black
                    FpAutoList.ActiveSheet.RowHeader.Cells(FpAutoList.GetViewportTopRow(0) + i, 0).Text = i + 1
                Next i
            End If
        Catch ex As Exception
            ' The key code is added to the error text to show which key failed.
            DevExpress.XtraEditors.XtraMessageBox.Show(Util.FormatErrorMessage2(ex, ErrorMsgFormat.Detailed, "Keycode=" & e.KeyCode), msgheader, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
        End Try
    End Sub
    Private Sub FpAutoList_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles FpAutoList.MouseUp
    End Sub

    Private Sub FpAutoList_Expand(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.ExpandEventArgs) Handles FpAutoList.Expand

    End Sub

    ''' <summary>
    ''' Escape while the form itself has focus hides the list only if it is showing, and always
    ''' drops the cached result.
    ''' </summary>
    Private Sub SpreadList_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        Try
            If e.KeyCode = Keys.Escape Then
                If IsShowing Then
                    Me.Hide()
                    IsShowing = False
                End If
                If Not Util.Ds4Autolist Is Nothing Then Util.Ds4Autolist = Nothing
                GC.Collect()
            End If
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show(Util.FormatErrorMessage(ex, ErrorMsgFormat.Detailed), msgheader, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
        End Try
    End Sub

    ''' <summary>
    ''' While IsShowing is True the list stays visible when it loses activation, for example when
    ''' focus moves back to the target control; the cached result is dropped on every deactivation.
    ''' </summary>
    Private Sub SpreadList_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Deactivate
        If Not IsShowing Then Me.Hide()

        If Not Util.Ds4Autolist Is Nothing Then Util.Ds4Autolist = Nothing

        GC.Collect()
    End Sub

    Private Sub FpAutoList_CellClick(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.CellClickEventArgs) Handles FpAutoList.CellClick
    End Sub

    ''' <summary>
    ''' Records the grid width for the next Load and top-aligns the header rows.
    ''' </summary>
    Private Sub SpreadList_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        Try
            ' The width recorded here is what SpreadList_Load re-applies.
            nSprWidth = FpAutoList.Width
            FpAutoList.ActiveSheet.ColumnHeader.Rows(0).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Top
            FpAutoList.ActiveSheet.RowHeader.Rows(0).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Top

            FpAutoList.Invalidate()
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show(Util.FormatErrorMessage(ex, ErrorMsgFormat.Detailed), msgheader, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
        End Try

    End Sub

    Private Sub FpAutoList_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles FpAutoList.DoubleClick

    End Sub

    Private Sub FpAutoList_HandleCreated(ByVal sender As Object, ByVal e As System.EventArgs) Handles FpAutoList.HandleCreated

    End Sub

    Private Sub SpreadList_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing

    End Sub

    Private Sub SpreadList_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Disposed
        GC.Collect()
    End Sub

    ''' <summary>
    ''' Shared entry point for spread lookups. It reuses the open FSpreadList or creates a new one,
    ''' chooses the search field, runs the stored procedure for the given master with the cell text
    ''' as a prefix pattern, optionally filters the rows, and shows and positions the list. When
    ''' nothing matches, it trims the text and retries if AutoCorrect is set, or closes the list.
    ''' Errors are shown in a message box, and the connection is closed in Finally.
    ''' </summary>
    Public Shared Sub AutoSuggestBox4Spread(ByVal SpreadCtrl As FarPoint.Win.Spread.FpSpread, ByVal X As Short, ByVal Y As Short, ByVal Master As AUTOLISTMASTER, _
                                        ByVal RowIndex As Integer, Optional ByVal RowTag As Boolean = False, Optional ByVal Ev As MyEvent = Nothing, _
                                        Optional ByVal ExtraParam As MyParameterCollection = Nothing, Optional ByVal Ev2 As MyEvent2 = Nothing, Optional ByVal AutoCorrect As Boolean = True, Optional ByVal style As ORIENTATION = ORIENTATION.HORIZONTAL, _
                                        Optional ByVal AssignExtraInfo As MyParameterCollection = Nothing)
        Dim UserCon As IDbConnection
        Dim ds As DataSet
        Dim ColWidth As Integer
        Dim i As Integer
        Dim CriteriaExtraParam As String
        Dim FunPar As MyParameterCollection
        Dim str As String
        Try
            ' Ctrl = 1 makes every key handler treat the target as a spread cell.
            Ctrl = 1
            ' Cursor movement on the target spread is set from style before the search runs.
            If style = ORIENTATION.VERTICAL Then SetCursorMovementForSpread(SpreadCtrl, ORIENTATION.VERTICAL) Else SetCursorMovementForSpread(SpreadCtrl, ORIENTATION.HORIZONTAL)
            SpreadRowIndex = RowIndex
            ' A new form and its M_ settings are created only when no list is showing; later calls
            ' reuse the open form and leave its stored settings as they were.
            If Not IsShowing Then
                MyForms.FSpreadList = New SpreadList
                MyForms.FSpreadList.Ev = Ev
                MyForms.FSpreadList.Ev2 = Ev2
                MyForms.FSpreadList.M_Activectrl = SpreadCtrl
                MyForms.FSpreadList.M_Ev = Ev
                MyForms.FSpreadList.M_Ev2 = Ev2
                MyForms.FSpreadList.M_ExtraParam = ExtraParam
                MyForms.FSpreadList.M_Master = Master
                MyForms.FSpreadList.M_RowIndex = RowIndex
                MyForms.FSpreadList.M_X = X
                MyForms.FSpreadList.M_Y = Y
                MyForms.FSpreadList.M_RowTag = RowTag
                MyForms.FSpreadList.M_AutoCorrect = AutoCorrect
                MyForms.FSpreadList.M_AssignExtraInfo = AssignExtraInfo
            End If

            ' The connection opened here serves every MasterAutolist and stored-procedure call
            ' below.
            UserCon = GetConnection()
            UserCon.Open()
            ' The MasterAutolist row with Searchmode = 1 gives the default search field for this
            ' master.
            Dim AutoListFld As MasterAutolist = New MasterAutolist("Formid = " & Master & " and  Searchmode=1", UserCon, Nothing, False)

            Try
                ' With RowTag, the search field comes from the active row's Tag, otherwise from
                ' the active column's Tag. A Tag of 0 or empty uses the default FieldId and resets
                ' SearchColumn to it; a non-zero Tag, such as 4 stored after Ctrl+digit picked
                ' column 3, becomes SearchMode 4 and leaves SearchColumn as it was.
                If RowTag Then
                    If Val(SpreadCtrl.ActiveSheet.Rows(SpreadCtrl.ActiveSheet.ActiveRowIndex).Tag) = 0 Then
                        SearchMode = AutoListFld.FieldId
                        SearchColumn = SearchMode
                    Else
                        SearchMode = Val(SpreadCtrl.ActiveSheet.Rows(SpreadCtrl.ActiveSheet.ActiveRowIndex).Tag)
                    End If
                Else
                    If Val(SpreadCtrl.ActiveSheet.Columns(SpreadCtrl.ActiveSheet.ActiveColumnIndex).Tag) = 0 Then
                        SearchMode = AutoListFld.FieldId
                        SearchColumn = SearchMode
                    Else
                        SearchMode = Val(SpreadCtrl.ActiveSheet.Columns(SpreadCtrl.ActiveSheet.ActiveColumnIndex).Tag)
                    End If
                End If

                ' Failures while building the parameters are reported here and execution continues
                ' to the query.
                FunPar = New MyParameterCollection
                SpreadRowIndex = RowIndex
                str = Trim(SpreadCtrl.ActiveSheet.Cells(SpreadRowIndex, SpreadCtrl.ActiveSheet.ActiveColumnIndex).Text)

                ' The trimmed cell text becomes a prefix pattern with "*" as a wildcard; "pa*cet"
                ' becomes "pa%cet%", and an empty cell gives "%".
                FunPar.Add(New MyParameter("@Criteria", Replace(str, "*", "%") & "%"))

                ' The chosen search field is passed to the procedure as @SearchMode.
                FunPar.Add(New MyParameter("@SearchMode", SearchMode))

            Catch ex As Exception
                DevExpress.XtraEditors.XtraMessageBox.Show(Util.FormatErrorMessage(ex, ErrorMsgFormat.Detailed), msgheader, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            End Try

            ' Each master maps to its own AutoList procedure; a master with no branch leaves ds as
            ' Nothing, so the DataView below throws and the outer handler shows the error.
            If Master = AUTOLISTMASTER.PRODUCT Then
                ds = GetDataSet4SP("AutoListProduct", FunPar, UserCon, Nothing)
            Else
                If Master = AUTOLISTMASTER.CUSTOMER Then
                    ds = GetDataSet4SP("AutoListCustomer", FunPar, UserCon, Nothing)
                ElseIf Master = AUTOLISTMASTER.SUPPLIER Then
                    ds = GetDataSet4SP("AutoListSupplier", FunPar, UserCon, Nothing)
                ElseIf Master = AUTOLISTMASTER.MANUFACTURER Then
                    ds = GetDataSet4SP("AutoListManufacturer", FunPar, UserCon, Nothing)
                ElseIf Master = AUTOLISTMASTER.COMPANY Then
                    ds = GetDataSet4SP("AutoListCompany", FunPar, UserCon, Nothing)
                ElseIf Master = AUTOLISTMASTER.AREA Then
                    ds = GetDataSet4SP("AutoListArea", FunPar, UserCon, Nothing)
                ElseIf Master = AUTOLISTMASTER.BANK Then
                    ds = GetDataSet4SP("AutoListBank", FunPar, UserCon, Nothing)
                ElseIf Master = AUTOLISTMASTER.LOCATION Then
                    ds = GetDataSet4SP("AutoListLocation", FunPar, UserCon, Nothing)
                ElseIf Master = AUTOLISTMASTER.SALESMAN Then
                    ds = GetDataSet4SP("AutoListSalesMan", FunPar, UserCon, Nothing)
                ElseIf Master = AUTOLISTMASTER.TAX Then
                    ds = GetDataSet4SP("AutoListTax", FunPar, UserCon, Nothing)
                ElseIf Master = AUTOLISTMASTER.USER Then
                    ds = GetDataSet4SP("AutoListUser", FunPar, UserCon, Nothing)
                ElseIf Master = AUTOLISTMASTER.MASTERFORM Then
                    ds = GetDataSet4SP("AutoListMasterForm", FunPar, UserCon, Nothing)
                ElseIf Master = AUTOLISTMASTER.CITY Then
                    ds = GetDataSet4SP("AutoListCity", FunPar, UserCon, Nothing)
                ElseIf Master = AUTOLISTMASTER.CREDITDEBITMASTER Then
                    ds = GetDataSet4SP("AutoListCreditDebitMaster", FunPar, UserCon, Nothing)
                ElseIf Master = AUTOLISTMASTER.TRANSACTIONMASTER Then
                    ds = GetDataSet4SP("AutoListTransactionMaster", FunPar, UserCon, Nothing)
                ElseIf Master = AUTOLISTMASTER.CARDTYPE Then
                    ds = GetDataSet4SP("AutoListCardType", FunPar, UserCon, Nothing)
                ElseIf Master = AUTOLISTMASTER.DIVISION Then
                    ds = GetDataSet4SP("AutoListDivision", FunPar, UserCon, Nothing)
                ElseIf Master = AUTOLISTMASTER.ROLE Then
                    ds = GetDataSet4SP("AutoListRole", FunPar, UserCon, Nothing)
                ElseIf Master = AUTOLISTMASTER.RATEMASTER Then
                    ds = GetDataSet4SP("AutoListRateMaster", FunPar, UserCon, Nothing)
                ElseIf Master = AUTOLISTMASTER.UNITDESC Then
                    ds = GetDataSet4SP("AutoListUnitDesc", FunPar, UserCon, Nothing)
                ElseIf Master = AUTOLISTMASTER.RACK Then
                    ds = GetDataSet4SP("AutoListRackMaster", FunPar, UserCon, Nothing)
                ElseIf Master = AUTOLISTMASTER.REPORTINPUTPARAMETER Then
                    ds = GetDataSet4SP("AutoListReportInputParameter", FunPar, UserCon, Nothing)

                ElseIf Master = AUTOLISTMASTER.REPORTSETTING Then
                    ds = GetDataSet4SP("AutoListReportsSetting", FunPar, UserCon, Nothing)
                ElseIf Master = AUTOLISTMASTER.CATEGORYMASTER Then
                    ds = GetDataSet4SP("AutoListCategory", FunPar, UserCon, Nothing)
                ElseIf Master = AUTOLISTMASTER.SUBCATEGORY Then
                    ds = GetDataSet4SP("AutoListSubCategory", FunPar, UserCon, Nothing)
                ElseIf Master = AUTOLISTMASTER.BRANDMASTER Then
                    ds = GetDataSet4SP("AutoListBrand", FunPar, UserCon, Nothing)
                ElseIf Master = AUTOLISTMASTER.STORE Then
                    ds = GetDataSet4SP("AutoListStore", FunPar, UserCon, Nothing)
                ElseIf Master = AUTOLISTMASTER.TRANSPORT Then
                    ds = GetDataSet4SP("AutoListTransport", FunPar, UserCon, Nothing)
                ElseIf Master = AUTOLISTMASTER.CBANK Then
                    ds = GetDataSet4SP("AutoListCBank", FunPar, UserCon, Nothing)
                ElseIf Master = AUTOLISTMASTER.BATCH Then
                    ds = GetDataSet4SP("AutoListBatch", FunPar, UserCon, Nothing)
                ElseIf Master = AUTOLISTMASTER.EMAILBOOK Then
                    ds = GetDataSet4SP("AutoListEmailBook", FunPar, UserCon, Nothing)
                End If
            End If

            ' Only the first result table is used, through a DataView so that it can be filtered.
            Dim dt4 As DataView = New DataView(ds.Tables(0))
            ' Each ExtraParam item adds a "[FieldCaption]=value" term joined with "and". A FieldId
            ' whose caption is Area with value 'North' gives "[Area]='North'", because values are
            ' inserted exactly as given and text values need their own quotes.
            If Not ExtraParam Is Nothing Then
                dt4 = New DataView(ds.Tables(0))
                If Not ExtraParam Is Nothing Then
                    Dim eVal As MyParameter
                    For Each eVal In ExtraParam
                        Dim AutoListFld2 As MasterAutolist = New MasterAutolist("Formid = " & Master & " and  FieldId=" & eVal.ParameterName, UserCon, Nothing, False)
                        If CriteriaExtraParam = "" Then
                            CriteriaExtraParam = "[" & AutoListFld2.FieldCaption & "]=" & eVal.parameterValue & ""
                        Else
                            CriteriaExtraParam = CriteriaExtraParam & " and [" & AutoListFld2.FieldCaption & "]=" & eVal.parameterValue & ""

                        End If
                    Next
                End If
                ' The filter string built above is applied to the DataView only when ExtraParam
                ' was given.
                dt4.RowFilter = CriteriaExtraParam
            End If

            ' Matching rows are bound and shown; otherwise the else branch decides between
            ' trimming and retrying or closing.
            If dt4.Count > 0 Then
                MyForms.FSpreadList.FpAutoList.Visible = True
                MyForms.FSpreadList.FpAutoList.DataSource = dt4
                FMDIForm = New MDIForm
                ' From here on the key handlers work on this spread through Util.AcSpCtrl.
                Util.AcSpCtrl = SpreadCtrl
                MyForms.FSpreadList.FpAutoList.Width = 0
                ' The grid height is fixed at 212, and the form is later made 1 taller than the
                ' grid.
                MyForms.FSpreadList.FpAutoList.Height = 212
                FunPar = New MyParameterCollection
                FunPar.Add(New MyParameter("@FormID", Master))
                ' AutolistWidth returns one row per list column: field 0 is the width and field 1
                ' the column Tag, and the grid width is their sum.
                ds = GetDataSet4SP("AutolistWidth", FunPar, UserCon, Nothing)
                Dim dt As DataTable = ds.Tables(0)
                ' Row i of the result sets list column i, so the procedure's rows must follow the
                ' grid's column order.
                For i = 0 To dt.Rows.Count - 1
                    MyForms.FSpreadList.FpAutoList.ActiveSheet.Columns(i).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
                    MyForms.FSpreadList.FpAutoList.ActiveSheet.Columns(i).Width = dt.Rows(i)(0)
                    MyForms.FSpreadList.FpAutoList.ActiveSheet.Columns(i).Tag = dt.Rows(i)(1)
                    MyForms.FSpreadList.FpAutoList.Width = MyForms.FSpreadList.FpAutoList.Width + dt.Rows(i)(0)
                    ' When the search field is the default one, SearchColumn (holding the FieldId)
                    ' is turned into a visible-column position: with FieldId 2 and widths
                    ' [0,150,90], the count reaches 2 at column 2, and SearchColumn becomes 1.
                    If RowTag Then
                        If Val(SpreadCtrl.ActiveSheet.Rows(SpreadCtrl.ActiveSheet.ActiveRowIndex).Tag) = 0 Then
                            If Not MyForms.FSpreadList.FpAutoList.ActiveSheet.Columns(i).Width = 0 Then ColWidth = ColWidth + 1

                            If ColWidth = SearchColumn Then SearchColumn = ColWidth - 1
                        End If
                    Else
                        If Val(SpreadCtrl.ActiveSheet.Columns(SpreadCtrl.ActiveSheet.ActiveColumnIndex).Tag) = 0 Then
                            If Not MyForms.FSpreadList.FpAutoList.ActiveSheet.Columns(i).Width = 0 Then ColWidth = ColWidth + 1

                            If ColWidth = SearchColumn Then SearchColumn = ColWidth - 1
                        End If
                    End If
                Next

                ' SearchColumn is clamped to the last column so that the red highlight and the
                ' caption lookup stay in range.
                If SearchColumn >= MyForms.FSpreadList.FpAutoList.ActiveSheet.ColumnCount Then SearchColumn = MyForms.FSpreadList.FpAutoList.ActiveSheet.ColumnCount - 1
                ' 2 is added to the summed column widths.
                MyForms.FSpreadList.FpAutoList.Width = MyForms.FSpreadList.FpAutoList.Width + 2
                ' The row header holding the serial numbers is shown only when
                ' ShowSerialNumberInAutoList is on.
                If Globe.ShowSerialNumberInAutoList Then
                    MyForms.FSpreadList.FpAutoList.ActiveSheet.RowHeader.Visible = True
                    MyForms.FSpreadList.FpAutoList.ActiveSheet.RowHeader.Columns(0).Width = 25
                Else
                    MyForms.FSpreadList.FpAutoList.ActiveSheet.RowHeader.Visible = False
                End If

                ' The search column is painted red so that the user can see which field the typed
                ' text matches.
                MyForms.FSpreadList.FpAutoList.ActiveSheet.Columns(SearchColumn).ForeColor = Color.Red

                ' As elsewhere, more than 10 rows numbers only 9, and 10 or fewer numbers them
                ' all.
                If Globe.ShowSerialNumberInAutoList Then
                    Dim Nrows As Integer
                    If dt4.Count > 10 Then
                        Nrows = 9
                    Else
                        Nrows = dt4.Count
                    End If

                    For i = 0 To Nrows - 1
                        MyForms.FSpreadList.FpAutoList.ActiveSheet.RowHeader.Cells(i, 0).ForeColor = Color.Black
                        MyForms.FSpreadList.FpAutoList.ActiveSheet.RowHeader.Cells(i, 0).Text = i + 1
                    Next

                End If

                ' The extra 27 is added only when the row header is shown.
                If Globe.ShowSerialNumberInAutoList Then MyForms.FSpreadList.FpAutoList.Width = MyForms.FSpreadList.FpAutoList.Width + 27
                MyForms.FSpreadList.Height = MyForms.FSpreadList.FpAutoList.Height + 1
                MyForms.FSpreadList.Width = MyForms.FSpreadList.FpAutoList.Width
                MyForms.FSpreadList.StartPosition = FormStartPosition.Manual
                ' X is added to Top and Y to Left: Top = MDI Y + spread Y + 84 + X, and Left = MDI
                ' X + 5 + spread X + Y.
                MyForms.FSpreadList.Top = FMDIForm.Location.Y + SpreadCtrl.Location.Y + 84 + X
                MyForms.FSpreadList.Left = FMDIForm.Location.X + 5 + SpreadCtrl.Location.X + Y

                ' Single-select mode with the first row selected, so that Enter right after
                ' showing commits row 0.
                MyForms.FSpreadList.FpAutoList.ActiveSheet.RowCount = dt4.Count
                MyForms.FSpreadList.FpAutoList.ActiveSheet.OperationMode = FarPoint.Win.Spread.OperationMode.SingleSelect
                MyForms.FSpreadList.FpAutoList.ActiveSheet.AddSelection(0, 0, 1, MyForms.FSpreadList.FpAutoList.ActiveSheet.ColumnCount)

                MyForms.FSpreadList.Show()
                ' IsShowing is raised only after Show, so the next call with the list open reuses
                ' this form.
                IsShowing = True
                Util.AcSpCtrl.ActiveSheet.SetActiveCell(Util.AcSpCtrl.ActiveSheet.ActiveRowIndex, Util.AcSpCtrl.ActiveSheet.ActiveColumnIndex)
                ' The note on the target cell names the field behind the search column's caption,
                ' with single quotes doubled in the lookup.
                Dim AutoListFld3 As MasterAutolist = New MasterAutolist("Formid = " & Master & " and FieldCaption = '" & Replace(MyForms.FSpreadList.FpAutoList.ActiveSheet.Columns(SearchColumn).Label, "'", "''") & "'", UserCon, Nothing, False)
                Util.AcSpCtrl.ActiveSheet.Cells(Util.AcSpCtrl.ActiveSheet.ActiveRowIndex, Util.AcSpCtrl.ActiveSheet.ActiveColumnIndex).Note = AutoListFld3.FieldName
                Util.AcSpCtrl.ActiveSheet.Cells(Util.AcSpCtrl.ActiveSheet.ActiveRowIndex, Util.AcSpCtrl.ActiveSheet.ActiveColumnIndex).NoteIndicatorColor = Color.DarkGoldenrod
                Util.AcSpCtrl.ActiveSheet.Cells(Util.AcSpCtrl.ActiveSheet.ActiveRowIndex, Util.AcSpCtrl.ActiveSheet.ActiveColumnIndex).NoteStyle = FarPoint.Win.Spread.NoteStyle.ShowOnSelection
                ' The cell stays in permanent edit mode and does not replace its text, so typing
                ' keeps extending the search text; a commit in FpAutoList_KeyPress switches both
                ' settings back.
                Util.AcSpCtrl.EditModeReplace = False
                Util.AcSpCtrl.EditModePermanent = True
                ' Focus moves to the list, and an Up key is then sent to whatever window has
                ' focus.
                MyForms.FSpreadList.Focus()
                System.Windows.Forms.SendKeys.Send("{UP}")
                ' In the target spread, Enter in both the focused and the ancestor-of-focused maps
                ' moves to the next column, wrapping at the end of the row.
                Dim inputMap As New FarPoint.Win.Spread.InputMap
                inputMap = Util.AcSpCtrl.GetInputMap(InputMapMode.WhenFocused)
                inputMap.Put(New Keystroke(Keys.Enter, Keys.None), SpreadActions.MoveToNextColumnWrap)
                inputMap = Util.AcSpCtrl.GetInputMap(InputMapMode.WhenAncestorOfFocused)
                inputMap.Put(New Keystroke(Keys.Enter, Keys.None), SpreadActions.MoveToNextColumnWrap)

            Else
                ' Without a target spread from an earlier call, an empty result has nothing to
                ' restore.
                If Util.AcSpCtrl Is Nothing Then
                    Exit Sub
                End If
                ' Non-empty text with the list open: with AutoCorrect, the last character is
                ' dropped and the search runs again, so "parx" with no matches retries as "par"
                ' and continues until rows are found or the text is empty. The retry passes
                ' Nothing for Ev2 and AssignExtraInfo.
                If Not Util.AcSpCtrl.ActiveSheet.Cells(RowIndex, Util.AcSpCtrl.ActiveSheet.ActiveColumnIndex).Text = "" And IsShowing Then
                    ' Without AutoCorrect, the list is closed and focus returns to the cell at
                    ' RowIndex.
                    If AutoCorrect Then
                        Util.AcSpCtrl.ActiveSheet.Cells(RowIndex, Util.AcSpCtrl.ActiveSheet.ActiveColumnIndex).Text = Mid(Util.AcSpCtrl.ActiveSheet.Cells(RowIndex, Util.AcSpCtrl.ActiveSheet.ActiveColumnIndex).Text, 1, Len(Util.AcSpCtrl.ActiveSheet.Cells(RowIndex, Util.AcSpCtrl.ActiveSheet.ActiveColumnIndex).Text) - 1)
                        AutoSuggestBox4Spread(SpreadCtrl, X, Y, Master, RowIndex, RowTag, Ev, ExtraParam, Nothing, AutoCorrect, ORIENTATION.HORIZONTAL, Nothing)
                    Else
                        If MyForms.FSpreadList.Visible Then MyForms.FSpreadList.Close()
                        IsShowing = False

                        Util.AcSpCtrl.ActiveSheet.SetActiveCell(RowIndex, Util.AcSpCtrl.ActiveSheet.ActiveColumnIndex)
                        Util.AcSpCtrl.Focus()
                    End If

                ElseIf Not AutoCorrect Then
                    If MyForms.FSpreadList.Visible Then MyForms.FSpreadList.Close()
                    IsShowing = False

                    Util.AcSpCtrl.ActiveSheet.SetActiveCell(RowIndex, Util.AcSpCtrl.ActiveSheet.ActiveColumnIndex)
                    Util.AcSpCtrl.Focus()

                Else
                    ' With AutoCorrect and nothing left to trim, the target leaves edit mode and
                    ' keeps the search-field note, and the list closes.
                    IsShowing = False
                    Util.AcSpCtrl = SpreadCtrl
                    Util.AcSpCtrl.EditModePermanent = False
                    Util.AcSpCtrl.EditModeReplace = True
                    ' SearchName = Nothing is also true for an empty string, and in that case the
                    ' note comes from SearchMode as a FieldId.
                    If SearchName = Nothing Then
                        Dim AutoListFld4 As MasterAutolist = New MasterAutolist("Formid = " & Master & " and Fieldid = " & SearchMode, UserCon, Nothing, False)
                        Util.AcSpCtrl.ActiveSheet.Cells(Util.AcSpCtrl.ActiveSheet.ActiveRowIndex, Util.AcSpCtrl.ActiveSheet.ActiveColumnIndex).Note = AutoListFld4.FieldName
                    Else
                        Dim AutoListFld4 As MasterAutolist = New MasterAutolist("Formid = " & Master & " and Fieldcaption = '" & Replace(SearchName, "'", "''") & "'", UserCon, Nothing, False)
                        Util.AcSpCtrl.ActiveSheet.Cells(Util.AcSpCtrl.ActiveSheet.ActiveRowIndex, Util.AcSpCtrl.ActiveSheet.ActiveColumnIndex).Note = AutoListFld4.FieldName
                    End If
                    Util.AcSpCtrl.ActiveSheet.Cells(Util.AcSpCtrl.ActiveSheet.ActiveRowIndex, Util.AcSpCtrl.ActiveSheet.ActiveColumnIndex).NoteIndicatorColor = Color.DarkGoldenrod
                    Util.AcSpCtrl.ActiveSheet.Cells(Util.AcSpCtrl.ActiveSheet.ActiveRowIndex, Util.AcSpCtrl.ActiveSheet.ActiveColumnIndex).NoteStyle = FarPoint.Win.Spread.NoteStyle.ShowOnSelection
                    ' The cell's Tag is cleared because no row was picked for it.
                    Util.AcSpCtrl.ActiveSheet.Cells(RowIndex, Util.AcSpCtrl.ActiveSheet.ActiveColumnIndex).Tag = ""
                    If MyForms.FSpreadList.Visible Then MyForms.FSpreadList.Close()
                End If
            End If

        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show(Util.FormatErrorMessage(ex, ErrorMsgFormat.Detailed), msgheader, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
        Finally
            ' The connection is closed in Finally only if it is still open.
            If UserCon.State = ConnectionState.Open Then
                UserCon.Close()
            End If
        End Try

    End Sub
    ''' <summary>
    ''' Paints the row-header cell of the active list row with the selection color.
    ''' </summary>
    Private Sub FpAutoList_SelectionChanged(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.SelectionChangedEventArgs) Handles FpAutoList.SelectionChanged
        FpAutoList.ActiveSheet.RowHeader.Cells(FpAutoList.ActiveSheet.ActiveRowIndex, 0).BackColor = FpAutoList.ActiveSheet.SelectionBackColor
    End Sub
    ''' <summary>
    ''' Resets the header cell of the sheet's active row at the time of the event to the row-header
    ''' column color, undoing the highlight that SelectionChanged applied.
    ''' </summary>
    Private Sub FpAutoList_LeaveCell(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.LeaveCellEventArgs) Handles FpAutoList.LeaveCell

        FpAutoList.ActiveSheet.RowHeader.Cells(FpAutoList.ActiveSheet.ActiveRowIndex, 0).BackColor = FpAutoList.ActiveSheet.RowHeader.Columns(0).BackColor
    End Sub
End Class
