' Stand-in for FarPoint Spread for WinForms: the FpSpread control, its events, input map and
' Excel export, and the FpCombo drop-down editor, written from 024's calls. FpSpread shows its
' active SheetView in a DataGridView (virtual mode: the sheet holds the data, the grid asks for
' what it paints), turns the grid's user actions into the spread's events, and runs the input
' map's actions for mapped keys.
Imports System.ComponentModel
Imports System.IO
Imports System.Xml
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win.Spread.Model

Namespace FarPoint.Win
    ''' <summary>The drop-down editor of combo box cells: a ComboBox with an ItemData list beside its items.</summary>
    Public Class FpCombo
        Inherits ComboBox
        Implements IDataGridViewEditingControl
        Private _grid As DataGridView
        Private _row As Integer
        Private _changed As Boolean
        Public Property ItemData As String() = New String() {}

        Protected Overrides Sub OnSelectedIndexChanged(e As EventArgs)
            MyBase.OnSelectedIndexChanged(e)
            NotifyChanged()
        End Sub
        Protected Overrides Sub OnTextChanged(e As EventArgs)
            MyBase.OnTextChanged(e)
            NotifyChanged()
        End Sub
        Private Sub NotifyChanged()
            If _grid Is Nothing OrElse _changed Then Return
            _changed = True
            _grid.NotifyCurrentCellDirty(True)
        End Sub

        Public Property EditingControlDataGridView As DataGridView Implements IDataGridViewEditingControl.EditingControlDataGridView
            Get
                Return _grid
            End Get
            Set(value As DataGridView)
                _grid = value
            End Set
        End Property
        Public Property EditingControlFormattedValue As Object Implements IDataGridViewEditingControl.EditingControlFormattedValue
            Get
                Return Text
            End Get
            Set(value As Object)
                Dim s = If(value Is Nothing, "", Convert.ToString(value))
                Dim i = Items.IndexOf(s)
                If i >= 0 OrElse DropDownStyle = ComboBoxStyle.DropDownList Then SelectedIndex = i Else Text = s
            End Set
        End Property
        Public Property EditingControlRowIndex As Integer Implements IDataGridViewEditingControl.EditingControlRowIndex
            Get
                Return _row
            End Get
            Set(value As Integer)
                _row = value
            End Set
        End Property
        Public Property EditingControlValueChanged As Boolean Implements IDataGridViewEditingControl.EditingControlValueChanged
            Get
                Return _changed
            End Get
            Set(value As Boolean)
                _changed = value
            End Set
        End Property
        Public ReadOnly Property EditingPanelCursor As Cursor Implements IDataGridViewEditingControl.EditingPanelCursor
            Get
                Return Cursors.Default
            End Get
        End Property
        Public ReadOnly Property RepositionEditingControlOnValueChange As Boolean Implements IDataGridViewEditingControl.RepositionEditingControlOnValueChange
            Get
                Return False
            End Get
        End Property
        Public Sub ApplyCellStyleToEditingControl(style As DataGridViewCellStyle) Implements IDataGridViewEditingControl.ApplyCellStyleToEditingControl
            Font = style.Font
            If style.BackColor.A = 255 Then BackColor = style.BackColor
            ForeColor = style.ForeColor
        End Sub
        Public Function EditingControlWantsInputKey(keyData As Keys, dataGridViewWantsInputKey As Boolean) As Boolean Implements IDataGridViewEditingControl.EditingControlWantsInputKey
            Select Case keyData And Keys.KeyCode
                Case Keys.Up, Keys.Down, Keys.PageUp, Keys.PageDown
                    Return DroppedDown
                Case Keys.Left, Keys.Right, Keys.Home, Keys.End
                    Return DropDownStyle <> ComboBoxStyle.DropDownList
            End Select
            Return Not dataGridViewWantsInputKey
        End Function
        Public Function GetEditingControlFormattedValue(context As DataGridViewDataErrorContexts) As Object Implements IDataGridViewEditingControl.GetEditingControlFormattedValue
            Return Text
        End Function
        Public Sub PrepareEditingControlForEdit(selectAll As Boolean) Implements IDataGridViewEditingControl.PrepareEditingControlForEdit
            If selectAll AndAlso DropDownStyle <> ComboBoxStyle.DropDownList Then Me.SelectAll()
        End Sub
    End Class
End Namespace

Namespace FarPoint.Excel
    Public Enum ExcelSaveFlags
        NoFlagsSet
        SaveAsFiltered
    End Enum
End Namespace

Namespace FarPoint.Win.Spread

    Public Enum ScrollBarPolicy
        AsNeeded
        Never
    End Enum
    Public Enum SelectionBlockOptions
        Cells
        Columns
    End Enum
    Public Enum ScrollTipPolicy
        Off
        Horizontal
    End Enum
    Public Enum VerticalPosition
        Nearest
        Top
        Center
    End Enum
    Public Enum HorizontalPosition
        Nearest
        Center
    End Enum
    Public Enum InputMapMode
        ''' <summary>Keys pressed while the spread itself has the focus.</summary>
        WhenFocused
        ''' <summary>Keys pressed while a cell editor inside the spread has the focus.</summary>
        WhenAncestorOfFocused
    End Enum

    ''' <summary>A key with its modifier keys.</summary>
    Public Class Keystroke
        Friend ReadOnly KeyData As Keys
        Public Sub New(keyCode As Keys, modifiers As Keys)
            KeyData = keyCode Or modifiers
        End Sub
    End Class

    ''' <summary>Something the spread does for a key.</summary>
    Public NotInheritable Class SpreadAction
        Friend ReadOnly Perform As Action(Of FpSpread)
        Friend Sub New(perform As Action(Of FpSpread))
            Me.Perform = perform
        End Sub
    End Class

    Public NotInheritable Class SpreadActions
        Private Sub New()
        End Sub
        ''' <summary>To the next focusable cell on the right; after the last column, the first of the next row.</summary>
        Public Shared ReadOnly MoveToNextColumnWrap As New SpreadAction(Sub(s) s.MoveActive(True, 1))
        ''' <summary>To the next focusable cell below; after the last row, the top of the next column.</summary>
        Public Shared ReadOnly MoveToNextRowWrap As New SpreadAction(Sub(s) s.MoveActive(False, 1))
        ''' <summary>To the focusable cell above; before the first row, the bottom of the previous column.</summary>
        Public Shared ReadOnly MoveToPreviousRowWrap As New SpreadAction(Sub(s) s.MoveActive(False, -1))
    End Class

    ''' <summary>Keys mapped to actions.</summary>
    Public Class InputMap
        Private ReadOnly _map As New Dictionary(Of Keys, SpreadAction)
        Public Sub Put(key As Keystroke, action As SpreadAction)
            _map(key.KeyData) = action
        End Sub
        Friend Function [Get](keyData As Keys) As SpreadAction
            Dim a As SpreadAction = Nothing
            _map.TryGetValue(keyData, a)
            Return a
        End Function
    End Class

    ''' <summary>A cell of the spread's active sheet.</summary>
    Public Class SpreadCellEventArgs
        Inherits EventArgs
        Private ReadOnly _row, _column As Integer
        Friend Sub New(row As Integer, column As Integer)
            _row = row : _column = column
        End Sub
        Public ReadOnly Property Row As Integer
            Get
                Return _row
            End Get
        End Property
        Public ReadOnly Property Column As Integer
            Get
                Return _column
            End Get
        End Property
    End Class
    Public Class CellClickEventArgs
        Inherits SpreadCellEventArgs
        Friend Sub New(row As Integer, column As Integer)
            MyBase.New(row, column)
        End Sub
    End Class
    Public Class EnterCellEventArgs
        Inherits SpreadCellEventArgs
        Friend Sub New(row As Integer, column As Integer)
            MyBase.New(row, column)
        End Sub
    End Class
    ''' <summary>The active cell is about to leave Row, Column; Cancel keeps it there.</summary>
    Public Class LeaveCellEventArgs
        Inherits SpreadCellEventArgs
        Public Property Cancel As Boolean
        Friend Sub New(row As Integer, column As Integer)
            MyBase.New(row, column)
        End Sub
    End Class
    ''' <summary>Something happened in a cell's editor (EditingControl).</summary>
    Public Class EditorNotifyEventArgs
        Inherits SpreadCellEventArgs
        Private ReadOnly _editor As Control
        Friend Sub New(row As Integer, column As Integer, editor As Control)
            MyBase.New(row, column)
            _editor = editor
        End Sub
        Public ReadOnly Property EditingControl As Control
            Get
                Return _editor
            End Get
        End Property
    End Class
    ''' <summary>The row at Index is being dragged; Cancel refuses the move.</summary>
    Public Class DragMoveEventArgs
        Inherits EventArgs
        Public ReadOnly Index As Integer
        Public Property Cancel As Boolean
        Friend Sub New(index As Integer)
            Me.Index = index
        End Sub
    End Class
    Public Class DragMoveCompletedEventArgs
        Inherits EventArgs
        Public ReadOnly FromIndex, ToIndex As Integer
        Friend Sub New(fromIndex As Integer, toIndex As Integer)
            Me.FromIndex = fromIndex : Me.ToIndex = toIndex
        End Sub
    End Class
    Public Class SelectionChangedEventArgs
        Inherits EventArgs
    End Class
    ''' <summary>A child view was opened or closed (this spread has no child views, so it is never raised).</summary>
    Public Class ExpandEventArgs
        Inherits EventArgs
    End Class

    ''' <summary>
    ''' The spreadsheet control: shows the active sheet in a grid, edits cells with their cell
    ''' types' editors, and reports what the user does through its events.
    ''' </summary>
    Public Class FpSpread
        Inherits UserControl
        Implements ISupportInitialize

        Private ReadOnly _sheets As SheetViewCollection
        Private ReadOnly _grid As SpreadGrid
        Private ReadOnly _maps As New Dictionary(Of InputMapMode, InputMap)
        Private ReadOnly _namedStyles As New NamedStyleCollection
        Private _dirty, _posted, _syncing As Boolean
        Private _editModePermanent As Boolean
        Private _hPolicy, _vPolicy As ScrollBarPolicy
        Private _editor As Control
        Private _syncingEditor As Boolean   ' a cell and its editor are being brought together (no EditChange)
        Private _dragRow As Integer = -1
        Private _init As Integer
        Private _pendingTop As Integer = -1

        Public Event CellClick As EventHandler(Of CellClickEventArgs)
        Public Event CellDoubleClick As EventHandler(Of CellClickEventArgs)
        Public Event EnterCell As EventHandler(Of EnterCellEventArgs)
        Public Event LeaveCell As EventHandler(Of LeaveCellEventArgs)
        Public Event EditChange As EventHandler(Of EditorNotifyEventArgs)
        Public Event ComboDropDown As EventHandler(Of EditorNotifyEventArgs)
        Public Event ComboCloseUp As EventHandler(Of EditorNotifyEventArgs)
        Public Event ButtonClicked As EventHandler(Of EditorNotifyEventArgs)
        Public Event RowDragMove As EventHandler(Of DragMoveEventArgs)
        ''' <summary>A column is being dragged (columns here stay where they are, so it is not raised).</summary>
        Public Event ColumnDragMove As EventHandler(Of DragMoveEventArgs)
        Public Event RowDragMoveCompleted As EventHandler(Of DragMoveCompletedEventArgs)
        Public Event SelectionChanged As EventHandler(Of SelectionChangedEventArgs)
        Public Event Expand As EventHandler(Of ExpandEventArgs)

        Public Sub New()
            SetStyle(ControlStyles.SupportsTransparentBackColor, True)
            _sheets = New SheetViewCollection(Me)
            _grid = New SpreadGrid(Me) With {.Dock = DockStyle.Fill}
            Controls.Add(_grid)
            _maps(InputMapMode.WhenFocused) = New InputMap
            _maps(InputMapMode.WhenAncestorOfFocused) = New InputMap
        End Sub

#Region "Sheets"
        Public ReadOnly Property Sheets As SheetViewCollection
            Get
                Return _sheets
            End Get
        End Property
        ''' <summary>The sheet shown (the first).</summary>
        Public ReadOnly Property ActiveSheet As SheetView
            Get
                ' ActiveSheet is always the first sheet in this stub, whatever else the collection
                ' holds. In Spread, the active sheet is the one at ActiveSheetIndex, which can be
                ' any sheet.
                If _sheets.Count = 0 Then Return Nothing
                Return _sheets(0)
            End Get
        End Property
        ''' <summary>Fills the active sheet from a DataTable, DataView or DataSet.</summary>
        Public Property DataSource As Object
            Get
                Return If(ActiveSheet Is Nothing, Nothing, ActiveSheet.DataSource)
            End Get
            Set(value As Object)
                ActiveSheet.DataSource = value
            End Set
        End Property
        Public ReadOnly Property NamedStyles As NamedStyleCollection
            Get
                Return _namedStyles
            End Get
        End Property
#End Region

#Region "Look"
        Private _skin As SpreadSkin
        ''' <summary>Setting a skin applies it.</summary>
        Public Property Skin As SpreadSkin
            Get
                Return _skin
            End Get
            Set(value As SpreadSkin)
                _skin = value
                If value IsNot Nothing Then value.Apply(Me)
            End Set
        End Property
        Public Property FocusRenderer As FocusIndicatorRenderer
        Public Property SelectionRenderer As ISelectionRenderer
        Public Property InterfaceRenderer As EnhancedInterfaceRenderer
        ''' <summary>
        ''' This stub only stores TextTipDelay, ScrollTipPolicy, ScrollBarShowMax,
        ''' SelectionBlockOptions, AllowUserZoom and AllowUndo, and never reads them back. In
        ''' Spread, each of these settings changes how the control behaves.
        ''' </summary>
        Public Property TextTipDelay As Integer = 500
        Public Property ScrollTipPolicy As ScrollTipPolicy
        Public Property ScrollBarShowMax As Boolean = True
        Public Property SelectionBlockOptions As SelectionBlockOptions
        Public Property AllowUserZoom As Boolean = True
        Public Property AllowUndo As Boolean = True
        ''' <summary>The product note shown in the designer; kept as given.</summary>
        Public Property About As String
        Public Property HorizontalScrollBarPolicy As ScrollBarPolicy
            Get
                Return _hPolicy
            End Get
            Set(value As ScrollBarPolicy)
                _hPolicy = value : RequestSync()
            End Set
        End Property
        Public Property VerticalScrollBarPolicy As ScrollBarPolicy
            Get
                Return _vPolicy
            End Get
            Set(value As ScrollBarPolicy)
                _vPolicy = value : RequestSync()
            End Set
        End Property
        ''' <summary>The user may drag a row by its header to another place.</summary>
        Public Property AllowRowMove As Boolean
#End Region

#Region "Editing"
        ''' <summary>True: a cell is in edit mode as soon as it becomes active.</summary>
        Public Property EditModePermanent As Boolean
            Get
                Return _editModePermanent
            End Get
            Set(value As Boolean)
                _editModePermanent = value
                _grid.EditMode = If(value, DataGridViewEditMode.EditOnEnter, DataGridViewEditMode.EditOnKeystrokeOrF2)
            End Set
        End Property
        ''' <summary>True: editing starts with the cell's text selected, so typing replaces it.</summary>
        Public Property EditModeReplace As Boolean
        ''' <summary>Whether the active cell is being edited; setting starts or ends editing.</summary>
        Public Property EditMode As Boolean
            Get
                Return _grid.IsCurrentCellInEditMode
            End Get
            Set(value As Boolean)
                EnsureSynced()
                If value Then
                    If _grid.CurrentCell IsNot Nothing Then _grid.BeginEdit(EditModeReplace)
                Else
                    _grid.EndEdit()
                End If
            End Set
        End Property
        Public Function GetInputMap(mode As InputMapMode) As InputMap
            Return _maps(mode)
        End Function
#End Region

#Region "Scrolling"
        ''' <summary>
        ''' The viewport argument is ignored here, as it is in the other viewport members, because
        ''' the stub has a single viewport. Spread can split a sheet into several row and column
        ''' viewports, each with its own top row and left column.
        ''' </summary>
        Public Function GetViewportTopRow(viewport As Integer) As Integer
            EnsureSynced()
            Return Math.Max(0, _grid.FirstDisplayedScrollingRowIndex)
        End Function
        Public Function GetViewportLeftColumn(viewport As Integer) As Integer
            EnsureSynced()
            Return Math.Max(0, _grid.FirstDisplayedScrollingColumnIndex)
        End Function
        Public Sub SetViewportTopRow(viewport As Integer, row As Integer)
            EnsureSynced()
            ScrollToRow(row)
        End Sub
        ''' <summary>
        ''' The sheet index is ignored, and the shown sheet is always the one scrolled. Spread
        ''' scrolls the viewport of the sheet given by index.
        ''' </summary>
        Public Sub SetViewportTopRow(sheet As Integer, viewport As Integer, row As Integer)
            SetViewportTopRow(viewport, row)
        End Sub
        ''' <summary>This spread has one viewport, which is always the active one.</summary>
        Public Sub SetActiveViewport(sheet As Integer, rowViewport As Integer, columnViewport As Integer)
        End Sub
        ''' <summary>Scrolls so the row is at the top or centre (or just in view).</summary>
        Public Sub ShowRow(viewport As Integer, row As Integer, position As VerticalPosition)
            EnsureSynced()
            If row < 0 OrElse row >= _grid.RowCount Then Return
            Dim shown = Math.Max(1, _grid.DisplayedRowCount(False))
            Select Case position
                Case VerticalPosition.Top
                    ScrollToRow(row)
                Case VerticalPosition.Center
                    ScrollToRow(Math.Max(0, row - shown \ 2))
                Case Else
                    Dim top = _grid.FirstDisplayedScrollingRowIndex
                    If row < top Then ScrollToRow(row) Else If row >= top + shown Then ScrollToRow(row - shown + 1)
            End Select
        End Sub
        Public Sub ShowCell(rowViewport As Integer, columnViewport As Integer, row As Integer, column As Integer, vPosition As VerticalPosition, hPosition As HorizontalPosition)
            ShowRow(rowViewport, row, vPosition)
            If column >= 0 AndAlso column < _grid.ColumnCount AndAlso _grid.Columns(column).Visible AndAlso Not _grid.Columns(column).Frozen Then
                If hPosition = HorizontalPosition.Center OrElse Not _grid.Columns(column).Displayed Then _grid.FirstDisplayedScrollingColumnIndex = column
            End If
        End Sub
        Private Sub ScrollToRow(row As Integer)
            If Not _grid.IsHandleCreated Then
                _pendingTop = row
                Return
            End If
            Dim last = _grid.RowCount - 1
            row = Math.Min(row, last)
            While row >= 0 AndAlso Not _grid.Rows(row).Visible
                row -= 1
            End While
            If row >= 0 Then _grid.FirstDisplayedScrollingRowIndex = row
        End Sub
#End Region

#Region "Excel"
        ''' <summary>
        ''' Writes the sheets as an Excel workbook (SpreadsheetML): one worksheet per sheet, the
        ''' column labels first, numbers as numbers. SaveAsFiltered leaves out hidden rows and
        ''' columns. Returns False when the file cannot be written.
        ''' </summary>
        Public Function SaveExcel(fileName As String, flags As FarPoint.Excel.ExcelSaveFlags) As Boolean
            ' Only SaveAsFiltered changes the output here, and the file written is XML, not a
            ' binary workbook. Spread's SaveExcel writes an Excel workbook in Excel's own file
            ' format.
            Dim filtered = flags = FarPoint.Excel.ExcelSaveFlags.SaveAsFiltered
            Try
                Using w = XmlWriter.Create(fileName, New XmlWriterSettings With {.Indent = True})
                    Const ss = "urn:schemas-microsoft-com:office:spreadsheet"
                    w.WriteProcessingInstruction("mso-application", "progid=""Excel.Sheet""")
                    w.WriteStartElement("Workbook", ss)
                    w.WriteAttributeString("xmlns", "ss", Nothing, ss)
                    For Each sheet As SheetView In _sheets
                        w.WriteStartElement("Worksheet", ss)
                        w.WriteAttributeString("Name", ss, sheet.SheetName)
                        w.WriteStartElement("Table", ss)
                        Dim cols = Enumerable.Range(0, sheet.ColumnCount).Where(Function(c) Not filtered OrElse sheet.Columns(c).Visible).ToList()
                        WriteRow(w, cols.Select(Function(c) CObj(sheet.Columns(c).Label)))
                        For r = 0 To sheet.RowCount - 1
                            If filtered AndAlso Not sheet.Rows(r).Visible Then Continue For
                            Dim rr = r
                            WriteRow(w, cols.Select(Function(c) ExcelValue(sheet.Cells(rr, c))))
                        Next
                        w.WriteEndElement() : w.WriteEndElement()
                    Next
                    w.WriteEndElement()
                End Using
                Return True
            Catch ex As IOException
                Return False
            Catch ex As UnauthorizedAccessException
                Return False
            End Try
        End Function
        Private Shared Function ExcelValue(c As Cell) As Object
            Dim v = c.Value
            If TypeOf c.Type Is NumberCellType OrElse (v IsNot Nothing AndAlso (TypeOf v Is Double OrElse TypeOf v Is Decimal OrElse TypeOf v Is Integer OrElse TypeOf v Is Single OrElse TypeOf v Is Long OrElse TypeOf v Is Short)) Then
                Dim d As Double
                If BaseCellType.ToDouble(v, d) Then Return d
            End If
            Return c.Text
        End Function
        Private Shared Sub WriteRow(w As XmlWriter, values As IEnumerable(Of Object))
            Const ss = "urn:schemas-microsoft-com:office:spreadsheet"
            w.WriteStartElement("Row", ss)
            For Each v In values
                w.WriteStartElement("Cell", ss)
                w.WriteStartElement("Data", ss)
                w.WriteAttributeString("Type", ss, If(TypeOf v Is Double, "Number", "String"))
                w.WriteString(If(TypeOf v Is Double, CDbl(v).ToString(Globalization.CultureInfo.InvariantCulture), Convert.ToString(v)))
                w.WriteEndElement() : w.WriteEndElement()
            Next
            w.WriteEndElement()
        End Sub
#End Region

#Region "Sheet to grid"
        Friend Sub SheetChanged(sheet As SheetView, structural As Boolean)
            If sheet IsNot ActiveSheet Then Return
            If structural Then RequestSync() Else If Not _dirty Then _grid.Invalidate()
        End Sub
        Friend Sub ActiveCellMoved(sheet As SheetView)
            If sheet Is ActiveSheet Then RequestSync()
        End Sub
        Friend Sub SelectionSet(sheet As SheetView)
            If sheet Is ActiveSheet Then RequestSync()
        End Sub

        Private Sub RequestSync()
            _dirty = True
            If _init > 0 OrElse Not IsHandleCreated OrElse _posted Then Return
            _posted = True
            BeginInvoke(New MethodInvoker(Sub()
                                              _posted = False
                                              EnsureSynced()
                                          End Sub))
        End Sub
        Private Sub EnsureSynced()
            If _dirty AndAlso Not _syncing Then SyncGrid()
        End Sub
        Protected Overrides Sub OnHandleCreated(e As EventArgs)
            MyBase.OnHandleCreated(e)
            _dirty = True
            EnsureSynced()
            If _pendingTop >= 0 Then
                Dim top = _pendingTop
                _pendingTop = -1
                BeginInvoke(New MethodInvoker(Sub() ScrollToRow(top)))
            End If
        End Sub

        ' Ends the edit in progress (keeping what was typed) before the grid's structure changes under it.
        Private Sub StopEdit()
            If _grid.IsCurrentCellInEditMode Then _grid.EndEdit()
        End Sub

        ' Brings the grid in line with the active sheet: columns and their editors, rows, sizes,
        ' headers, modes, the active cell and the selection. An edit in progress goes on unless
        ' its cell changes.
        Private Sub SyncGrid()
            _dirty = False
            Dim s = ActiveSheet
            _syncing = True
            Try
                Dim cur = _grid.CurrentCellAddress
                If s Is Nothing Then
                    StopEdit()
                    _grid.RowCount = 0 : _grid.ColumnCount = 0
                    Return
                End If
                Dim oneRow = s.OperationMode = OperationMode.SingleSelect
                _grid.SelectionMode = If(oneRow OrElse s.SelectionUnit = SelectionUnit.Row, DataGridViewSelectionMode.FullRowSelect, DataGridViewSelectionMode.CellSelect)
                _grid.MultiSelect = Not oneRow AndAlso s.SelectionPolicy <> SelectionPolicy.Single
                _grid.ScrollBars = CType(If(_hPolicy = ScrollBarPolicy.Never, 0, 1) Or If(_vPolicy = ScrollBarPolicy.Never, 0, 2), ScrollBars)
                _grid.CellBorderStyle = If((s.ActiveSkin IsNot Nothing AndAlso s.ActiveSkin.GridLines = GridLines.None) OrElse
                                           (s.HorizontalGridLine IsNot Nothing AndAlso s.HorizontalGridLine.Type = GridLineType.None), DataGridViewCellBorderStyle.None, DataGridViewCellBorderStyle.Single)
                If s.HorizontalGridLine IsNot Nothing Then _grid.GridColor = s.HorizontalGridLine.Color
                If InterfaceRenderer IsNot Nothing AndAlso InterfaceRenderer.GrayAreaColor.A = 255 Then _grid.BackgroundColor = InterfaceRenderer.GrayAreaColor

                ' Columns: one grid column per sheet column, of the kind its cell type needs.
                Dim kinds = Enumerable.Range(0, s.ColumnCount).Select(Function(c) KindOf(TryCast(s.Columns(c).CellType, BaseCellType))).ToList()
                While _grid.ColumnCount > s.ColumnCount
                    StopEdit()
                    _grid.Columns.RemoveAt(_grid.ColumnCount - 1)
                End While
                For c = 0 To s.ColumnCount - 1
                    If c >= _grid.ColumnCount Then
                        _grid.Columns.Add(NewColumn(kinds(c)))
                    ElseIf CellKind(_grid.Columns(c).CellTemplate) <> kinds(c) Then
                        StopEdit()
                        _grid.Columns.RemoveAt(c)
                        _grid.Columns.Insert(c, NewColumn(kinds(c)))
                    End If
                    Dim col = s.Columns(c), gc = _grid.Columns(c)
                    gc.MinimumWidth = 2
                    gc.Width = Math.Max(2, CInt(col.Width))
                    Dim shown = col.Visible AndAlso col.Width > 0
                    If Not shown AndAlso c = cur.X Then StopEdit() : _grid.CurrentCell = Nothing
                    gc.Visible = shown
                    gc.Frozen = c < s.FrozenColumnCount
                    gc.Resizable = If(col.Resizable, DataGridViewTriState.True, DataGridViewTriState.False)
                    gc.ReadOnly = oneRow
                    gc.HeaderText = HeaderText(s, c)
                    Dim img = TryCast(col.CellType, ImageCellType)
                    If img IsNot Nothing Then DirectCast(gc, DataGridViewImageColumn).ImageLayout = If(img.Style = RenderStyle.Stretch, DataGridViewImageCellLayout.Stretch, DataGridViewImageCellLayout.Normal)
                Next

                ' Rows: count, heights, hidden rows, and cells whose own cell type differs from the column's.
                Dim rows = If(s.ColumnCount = 0, 0, s.RowCount)
                If _grid.RowCount <> rows Then
                    StopEdit()
                    _grid.RowCount = rows
                End If
                _grid.RowTemplate.Height = Math.Max(3, CInt(s.Rows.Default.Height))
                For r = 0 To rows - 1
                    Dim row = s.Rows(r)
                    Dim hasOwn = row.Bag.Count > 0 OrElse row.CellBags.Count > 0
                    If Not hasOwn AndAlso _grid.Rows.SharedRow(r).Index = -1 Then Continue For
                    Dim gr = _grid.Rows(r)
                    Dim h = Math.Max(3, CInt(row.Height))
                    If gr.Height <> h Then gr.Height = h
                    Dim shown = row.Visible AndAlso row.Height > 0
                    ' The grid cannot hide the row of its current cell.
                    If Not shown AndAlso r = _grid.CurrentCellAddress.Y Then StopEdit() : _grid.CurrentCell = Nothing
                    gr.Visible = shown
                    For c = 0 To s.ColumnCount - 1
                        Dim k = KindOf(s.CellTypeAt(r, c))
                        If CellKind(gr.Cells(c)) <> k Then
                            If r = _grid.CurrentCellAddress.Y AndAlso c = _grid.CurrentCellAddress.X Then StopEdit()
                            gr.Cells(c) = NewCell(k)
                        End If
                    Next
                Next

                ' Headers.
                _grid.ColumnHeadersVisible = s.ColumnHeader.Visible AndAlso s.ColumnHeader.RowCount > 0
                _grid.RowHeadersVisible = s.RowHeader.Visible AndAlso s.RowHeader.ColumnCount > 0
                If _grid.RowHeadersVisible Then
                    _grid.RowHeadersWidth = Math.Max(4, Enumerable.Range(0, s.RowHeader.ColumnCount).Sum(Function(c) CInt(s.RowHeader.Columns(c).Width)))
                End If
                _grid.AllowUserToResizeRows = s.RowHeader.Rows.Default.Resizable

                ' Active cell and selection.
                If s.RowCount > 0 AndAlso s.ColumnCount > 0 AndAlso s.ActiveRowIndex < _grid.RowCount AndAlso s.ActiveColumnIndex < _grid.ColumnCount Then
                    Dim cell = _grid(s.ActiveColumnIndex, s.ActiveRowIndex)
                    If cell.Visible AndAlso _grid.CurrentCell IsNot cell Then
                        StopEdit()
                        _grid.CurrentCell = cell
                    End If
                End If
                If s.Selections.Count > 0 Then
                    _grid.ClearSelection()
                    For Each sel In s.Selections
                        For r = sel.Row To Math.Min(_grid.RowCount, If(sel.RowCount < 0, _grid.RowCount, sel.Row + sel.RowCount)) - 1
                            For c = sel.Column To Math.Min(_grid.ColumnCount, If(sel.ColumnCount < 0, _grid.ColumnCount, sel.Column + sel.ColumnCount)) - 1
                                _grid(c, r).Selected = True
                            Next
                        Next
                    Next
                End If
            Finally
                _syncing = False
                _grid.Invalidate()
            End Try
        End Sub

        Private Shared Function KindOf(t As BaseCellType) As GridCellKind
            Return If(t Is Nothing, GridCellKind.Text, If(t.Kind = GridCellKind.ColorPick, GridCellKind.Text, t.Kind))
        End Function
        Private Shared Function CellKind(c As DataGridViewCell) As GridCellKind
            If TypeOf c Is DataGridViewCheckBoxCell Then Return GridCellKind.Check
            If TypeOf c Is DataGridViewButtonCell Then Return GridCellKind.Button
            If TypeOf c Is DataGridViewImageCell Then Return GridCellKind.Image
            If TypeOf c Is SpreadComboCell Then Return GridCellKind.Combo
            Return GridCellKind.Text
        End Function
        Private Shared Function NewCell(k As GridCellKind) As DataGridViewCell
            Select Case k
                Case GridCellKind.Check : Return New DataGridViewCheckBoxCell
                Case GridCellKind.Button : Return New DataGridViewButtonCell
                Case GridCellKind.Image : Return New DataGridViewImageCell With {.ValueIsIcon = False}
                Case GridCellKind.Combo : Return New SpreadComboCell
            End Select
            Return New DataGridViewTextBoxCell
        End Function
        Private Shared Function NewColumn(k As GridCellKind) As DataGridViewColumn
            Dim c As DataGridViewColumn
            If k = GridCellKind.Image Then
                c = New DataGridViewImageColumn
                c.DefaultCellStyle.NullValue = Nothing
            Else
                c = New DataGridViewColumn(NewCell(k))
            End If
            c.SortMode = DataGridViewColumnSortMode.NotSortable
            Return c
        End Function
        ' All column-header rows' texts of a column, one per line.
        Private Shared Function HeaderText(s As SheetView, c As Integer) As String
            Dim h = s.ColumnHeader
            Dim parts = Enumerable.Range(0, h.RowCount).Select(Function(r) h.Cells(r, c).Text).Where(Function(t) t <> "").ToList()
            If parts.Count = 0 AndAlso h.AutoText <> HeaderAutoText.Blank Then Return ColumnLetters(c)
            Return String.Join(Environment.NewLine, parts)
        End Function
        Private Shared Function ColumnLetters(c As Integer) As String
            Dim s = ""
            c += 1
            While c > 0
                s = ChrW(AscW("A"c) + (c - 1) Mod 26) & s
                c = (c - 1) \ 26
            End While
            Return s
        End Function
#End Region

#Region "Grid to sheet"
        ''' <summary>The editor of sheet's cell r, c while that cell is in edit; Nothing when it is not.</summary>
        Friend Function EditorOf(sheet As SheetView, r As Integer, c As Integer) As Control
            If sheet IsNot ActiveSheet OrElse Not _grid.IsCurrentCellInEditMode OrElse _grid.CurrentCellAddress <> New Point(c, r) Then Return Nothing
            Return _grid.EditingControl
        End Function
        ''' <summary>Text that code sets on the cell in edit goes into its editor, with no EditChange (nobody typed it).</summary>
        Friend Sub SetEditorText(editor As Control, text As String)
            If _syncingEditor OrElse editor.Text = text Then Return
            _syncingEditor = True
            Try
                editor.Text = text
            Finally
                _syncingEditor = False
            End Try
        End Sub
        Friend Function CellAt(r As Integer, c As Integer) As Cell
            Return ActiveSheet.Cells(r, c)
        End Function
        Friend Function TypeAt(r As Integer, c As Integer) As BaseCellType
            Return ActiveSheet.CellTypeAt(r, c)
        End Function

        Friend Sub OnValueNeeded(e As DataGridViewCellValueEventArgs)
            Dim s = ActiveSheet
            If s Is Nothing OrElse e.RowIndex >= s.RowCount OrElse e.ColumnIndex >= s.ColumnCount Then Return
            Dim t = TypeAt(e.RowIndex, e.ColumnIndex)
            Dim cell = CellAt(e.RowIndex, e.ColumnIndex)
            Dim v = cell.Value
            If t Is Nothing Then
                e.Value = If(v Is Nothing, "", Convert.ToString(v))
            Else
                e.Value = t.ToGrid(v)
            End If
        End Sub
        Friend Sub OnValuePushed(e As DataGridViewCellValueEventArgs)
            ' An edit ended after its row or column left the sheet has nowhere to go.
            Dim s = ActiveSheet
            If s Is Nothing OrElse e.RowIndex >= s.RowCount OrElse e.ColumnIndex >= s.ColumnCount Then Return
            Dim t = TypeAt(e.RowIndex, e.ColumnIndex)
            Dim cell = CellAt(e.RowIndex, e.ColumnIndex)
            _syncingEditor = True
            Try
                cell.Value = If(t Is Nothing, If(e.Value Is Nothing, "", Convert.ToString(e.Value)), t.FromGrid(e.Value))
            Finally
                _syncingEditor = False
            End Try
        End Sub

        ' Colours, font and alignment of a data or header cell from its style.
        Friend Sub OnFormatting(e As DataGridViewCellFormattingEventArgs)
            Dim s = ActiveSheet
            If s Is Nothing OrElse e.ColumnIndex < 0 OrElse e.ColumnIndex >= s.ColumnCount OrElse e.RowIndex >= s.RowCount Then Return
            Dim st As StyleInfo = If(e.RowIndex < 0, If(s.ColumnHeader.RowCount > 0, s.ColumnHeader.Cells(s.ColumnHeader.RowCount - 1, e.ColumnIndex), Nothing), s.Cells(e.RowIndex, e.ColumnIndex))
            If st Is Nothing Then Return
            ApplyStyle(st, e.CellStyle, e.RowIndex >= 0 AndAlso TypeOf TypeAt(e.RowIndex, e.ColumnIndex) Is NumberCellType)
        End Sub
        Private Sub ApplyStyle(st As StyleInfo, cs As DataGridViewCellStyle, numeric As Boolean)
            If Not st.BackColor.IsEmpty AndAlso st.BackColor.A = 255 Then cs.BackColor = st.BackColor
            If Not st.ForeColor.IsEmpty Then cs.ForeColor = st.ForeColor
            If st.Font IsNot Nothing Then cs.Font = st.Font
            Dim h = st.HorizontalAlignment
            If h = CellHorizontalAlignment.General Then h = If(numeric, CellHorizontalAlignment.Right, CellHorizontalAlignment.Left)
            Dim v = st.VerticalAlignment
            Dim bits = If(h = CellHorizontalAlignment.Center, 2, If(h = CellHorizontalAlignment.Right, 4, 1)) << If(v = CellVerticalAlignment.Top, 0, 4)
            cs.Alignment = CType(bits, DataGridViewContentAlignment)
            If ActiveSheet.SelectionStyle = SelectionStyles.SelectionColors Then cs.SelectionBackColor = ActiveSheet.SelectionBackColor
        End Sub

        ' Painting: header texts and colours, cell types that draw themselves, borders, the
        ' selection renderer and the focus frame.
        Friend Sub OnPainting(e As DataGridViewCellPaintingEventArgs)
            Dim s = ActiveSheet
            If s Is Nothing Then Return
            Dim g = e.Graphics
            If e.RowIndex >= 0 AndAlso e.ColumnIndex < 0 Then
                If e.RowIndex >= s.RowCount Then Return
                ' Row header: its own text, else the row number unless the header is blank.
                Dim last = s.RowHeader.ColumnCount - 1
                Dim text = If(last >= 0, s.RowHeader.Cells(e.RowIndex, last).Text, "")
                If text = "" AndAlso s.RowHeader.AutoText <> HeaderAutoText.Blank Then text = CStr(e.RowIndex + 1)
                Dim st As StyleInfo = If(last >= 0, s.RowHeader.Cells(e.RowIndex, last), s.RowHeader.DefaultStyle)
                Dim back = If(st.BackColor.IsEmpty, e.CellStyle.BackColor, st.BackColor)
                Using b As New SolidBrush(back)
                    g.FillRectangle(b, e.CellBounds)
                End Using
                ControlPaint.DrawBorder3D(g, e.CellBounds, Border3DStyle.Etched, Border3DSide.Right Or Border3DSide.Bottom)
                TextRenderer.DrawText(g, text, If(st.Font, e.CellStyle.Font), e.CellBounds, If(st.ForeColor.IsEmpty, e.CellStyle.ForeColor, st.ForeColor), TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter)
                e.Handled = True
                Return
            End If
            If e.ColumnIndex < 0 OrElse e.ColumnIndex >= s.ColumnCount Then Return
            Dim cell As Cell
            If e.RowIndex < 0 Then
                If s.ColumnHeader.RowCount = 0 Then Return
                cell = s.ColumnHeader.Cells(s.ColumnHeader.RowCount - 1, e.ColumnIndex)
            ElseIf e.RowIndex < s.RowCount Then
                cell = s.Cells(e.RowIndex, e.ColumnIndex)
            Else
                Return
            End If
            Dim t = cell.Type
            Dim selected = (e.State And DataGridViewElementStates.Selected) <> 0
            Dim app As New Appearance With {.BackColor = If(selected AndAlso SelectionRenderer Is Nothing, e.CellStyle.SelectionBackColor, e.CellStyle.BackColor),
                                            .ForeColor = If(selected AndAlso SelectionRenderer Is Nothing, e.CellStyle.SelectionForeColor, e.CellStyle.ForeColor), .Font = e.CellStyle.Font}
            Dim value = If(e.RowIndex < 0, CObj(_grid.Columns(e.ColumnIndex).HeaderText), cell.Value)
            If t IsNot Nothing AndAlso t.PaintsItself Then
                t.PaintCell(g, e.CellBounds, app, value, selected, cell.Locked, 1.0F)
                e.Paint(e.ClipBounds, DataGridViewPaintParts.Border)
            ElseIf t IsNot Nothing AndAlso e.RowIndex >= 0 AndAlso t.Kind <> GridCellKind.Check AndAlso t.Kind <> GridCellKind.Image Then
                e.PaintBackground(e.ClipBounds, selected AndAlso SelectionRenderer Is Nothing)
                If Not t.CustomPaint(g, e.CellBounds, value, app) Then e.Paint(e.ClipBounds, DataGridViewPaintParts.ContentForeground)
            ElseIf TypeOf t Is CheckBoxCellType AndAlso e.RowIndex >= 0 Then
                e.PaintBackground(e.ClipBounds, selected AndAlso SelectionRenderer Is Nothing)
                If Not t.CustomPaint(g, e.CellBounds, value, app) Then e.Paint(e.ClipBounds, DataGridViewPaintParts.ContentForeground)
            Else
                e.Paint(e.ClipBounds, If(SelectionRenderer IsNot Nothing, DataGridViewPaintParts.All And Not DataGridViewPaintParts.SelectionBackground, DataGridViewPaintParts.All))
            End If
            If cell.Border IsNot Nothing Then cell.Border.Paint(g, e.CellBounds)
            If e.RowIndex >= 0 Then
                If selected AndAlso SelectionRenderer IsNot Nothing Then SelectionRenderer.PaintSelection(g, e.CellBounds.X, e.CellBounds.Y, e.CellBounds.Width, e.CellBounds.Height)
                If FocusRenderer IsNot Nothing AndAlso _grid.CurrentCellAddress = New Point(e.ColumnIndex, e.RowIndex) Then FocusRenderer.Paint(g, e.CellBounds)
                If cell.Note <> "" AndAlso cell.NoteStyle <> NoteStyle.ShowNoNotes Then
                    Using b As New SolidBrush(cell.NoteIndicatorColor)
                        g.FillPolygon(b, {New Point(e.CellBounds.Right - 6, e.CellBounds.Top), New Point(e.CellBounds.Right - 1, e.CellBounds.Top), New Point(e.CellBounds.Right - 1, e.CellBounds.Top + 5)})
                    End Using
                End If
            End If
            e.Handled = True
        End Sub

        Friend Function NoteAt(r As Integer, c As Integer) As String
            Dim s = ActiveSheet
            If s Is Nothing OrElse r < 0 OrElse c < 0 OrElse r >= s.RowCount OrElse c >= s.ColumnCount Then Return ""
            Dim cell = s.Cells(r, c)
            Return If(cell.NoteStyle = NoteStyle.ShowNoNotes, "", cell.Note)
        End Function

        ' Locked cells, single-select sheets and colour cells (which open the colour dialog) are not edited in place.
        Friend Sub OnBeginEdit(e As DataGridViewCellCancelEventArgs)
            Dim s = ActiveSheet
            Dim cell = s.Cells(e.RowIndex, e.ColumnIndex)
            If cell.Locked OrElse s.OperationMode = OperationMode.SingleSelect Then
                e.Cancel = True
                Return
            End If
            Dim picker = TryCast(cell.Type, ColorPickerCellType)
            If picker IsNot Nothing Then
                e.Cancel = True
                Using d As New ColorDialog With {.AllowFullOpen = picker.AllowFullOpen, .Color = ColorPickerCellType.ToColor(cell.Value)}
                    If d.ShowDialog(FindForm()) = DialogResult.OK Then cell.Value = d.Color
                End Using
            End If
        End Sub

        Private Shared ReadOnly PlainText As New TextCellType
        Friend Sub OnEditorShowing(e As DataGridViewEditingControlShowingEventArgs)
            Dim r = _grid.CurrentCellAddress.Y, c = _grid.CurrentCellAddress.X
            Dim t = TypeAt(r, c)
            If t Is Nothing Then t = PlainText
            t.InitEditor(e.Control)
            If _editor IsNot e.Control Then
                If _editor IsNot Nothing Then DetachEditor(_editor)
                _editor = e.Control
                AddHandler _editor.TextChanged, AddressOf Editor_TextChanged
                AddHandler _editor.KeyDown, AddressOf Editor_KeyDown
                AddHandler _editor.KeyUp, AddressOf Editor_KeyUp
                AddHandler _editor.KeyPress, AddressOf Editor_KeyPress
                Dim combo = TryCast(_editor, ComboBox)
                If combo IsNot Nothing Then
                    AddHandler combo.DropDown, AddressOf Editor_DropDown
                    AddHandler combo.DropDownClosed, AddressOf Editor_CloseUp
                End If
            End If
            Dim tb = TryCast(e.Control, TextBox)
            If tb IsNot Nothing Then BeginInvoke(New MethodInvoker(Sub() If EditModeReplace Then tb.SelectAll() Else tb.Select(tb.TextLength, 0)))
        End Sub
        Private Sub DetachEditor(ed As Control)
            RemoveHandler ed.TextChanged, AddressOf Editor_TextChanged
            RemoveHandler ed.KeyDown, AddressOf Editor_KeyDown
            RemoveHandler ed.KeyUp, AddressOf Editor_KeyUp
            RemoveHandler ed.KeyPress, AddressOf Editor_KeyPress
            Dim combo = TryCast(ed, ComboBox)
            If combo IsNot Nothing Then
                RemoveHandler combo.DropDown, AddressOf Editor_DropDown
                RemoveHandler combo.DropDownClosed, AddressOf Editor_CloseUp
            End If
        End Sub
        Private Function EditorArgs() As EditorNotifyEventArgs
            Return New EditorNotifyEventArgs(_grid.CurrentCellAddress.Y, _grid.CurrentCellAddress.X, _editor)
        End Function
        Private Sub Editor_TextChanged(sender As Object, e As EventArgs)
            If _grid.IsCurrentCellInEditMode AndAlso Not _syncingEditor Then RaiseEvent EditChange(Me, EditorArgs())
        End Sub
        Private Sub Editor_DropDown(sender As Object, e As EventArgs)
            RaiseEvent ComboDropDown(Me, EditorArgs())
        End Sub
        Private Sub Editor_CloseUp(sender As Object, e As EventArgs)
            RaiseEvent ComboCloseUp(Me, EditorArgs())
        End Sub
        Private Sub Editor_KeyDown(sender As Object, e As KeyEventArgs)
            OnKeyDown(e)
        End Sub
        Private Sub Editor_KeyUp(sender As Object, e As KeyEventArgs)
            OnKeyUp(e)
        End Sub
        Private Sub Editor_KeyPress(sender As Object, e As KeyPressEventArgs)
            Dim t = TypeAt(_grid.CurrentCellAddress.Y, _grid.CurrentCellAddress.X)
            If t IsNot Nothing AndAlso Not t.AcceptsChar(e.KeyChar) Then e.Handled = True : Return
            OnKeyPress(e)
        End Sub

        ' The grid is about to move its current cell: LeaveCell may cancel the move; EnterCell follows.
        Friend Function OnMovingCell(oldRow As Integer, oldCol As Integer, newRow As Integer, newCol As Integer) As Boolean
            If _syncing OrElse oldRow < 0 OrElse oldCol < 0 OrElse newRow < 0 OrElse newCol < 0 OrElse (oldRow = newRow AndAlso oldCol = newCol) Then Return True
            Dim e As New LeaveCellEventArgs(oldRow, oldCol)
            RaiseEvent LeaveCell(Me, e)
            Return Not e.Cancel
        End Function
        Friend Sub OnMovedCell(row As Integer, col As Integer)
            If _syncing OrElse row < 0 OrElse col < 0 Then Return
            Dim s = ActiveSheet
            Dim changed = s.ActiveRowIndex <> row OrElse s.ActiveColumnIndex <> col
            s.SetActiveFromGrid(row, col)
            If changed Then RaiseEvent EnterCell(Me, New EnterCellEventArgs(row, col))
        End Sub

        Friend Sub OnCellClick(e As DataGridViewCellMouseEventArgs, twice As Boolean)
            If e.RowIndex < -1 OrElse e.ColumnIndex < -1 Then Return
            Dim a As New CellClickEventArgs(e.RowIndex, e.ColumnIndex)
            If twice Then RaiseEvent CellDoubleClick(Me, a) Else RaiseEvent CellClick(Me, a)
        End Sub
        Friend Sub OnContentClick(e As DataGridViewCellEventArgs)
            If e.RowIndex < 0 OrElse e.ColumnIndex < 0 Then Return
            If TypeOf TypeAt(e.RowIndex, e.ColumnIndex) Is ButtonCellType Then RaiseEvent ButtonClicked(Me, New EditorNotifyEventArgs(e.RowIndex, e.ColumnIndex, Nothing))
        End Sub
        Friend Sub OnGridSelectionChanged()
            If _syncing Then Return
            Dim s = ActiveSheet
            If s Is Nothing Then Return
            s.Selections.Clear()
            Dim cells = _grid.SelectedCells.Cast(Of DataGridViewCell)().ToList()
            If cells.Count = 0 Then Return
            Dim r1 = cells.Min(Function(x) x.RowIndex), r2 = cells.Max(Function(x) x.RowIndex)
            Dim c1 = cells.Min(Function(x) x.ColumnIndex), c2 = cells.Max(Function(x) x.ColumnIndex)
            Dim range As New CellRange(r1, c1, r2 - r1 + 1, c2 - c1 + 1)
            s.Selections.Add(range)
            RaiseEvent SelectionChanged(Me, New SelectionChangedEventArgs)
        End Sub

        ' Dragging a row by its header to another place (AllowRowMove).
        Friend Sub OnHeaderMouseDown(e As DataGridViewCellMouseEventArgs)
            _dragRow = If(e.ColumnIndex = -1 AndAlso e.RowIndex >= 0 AndAlso AllowRowMove, e.RowIndex, -1)
        End Sub
        Friend Sub OnHeaderMouseUp(e As MouseEventArgs)
            Dim hit = _grid.HitTest(e.X, e.Y)
            Dim s = ActiveSheet
            If _dragRow >= 0 AndAlso hit.RowIndex >= 0 AndAlso hit.RowIndex <> _dragRow Then
                Dim a As New DragMoveEventArgs(_dragRow)
                RaiseEvent RowDragMove(Me, a)
                If Not a.Cancel Then
                    s.MoveRow(_dragRow, hit.RowIndex)
                    RaiseEvent RowDragMoveCompleted(Me, New DragMoveCompletedEventArgs(_dragRow, hit.RowIndex))
                End If
            End If
            _dragRow = -1
        End Sub

        Friend Sub RaiseKeyDown(e As KeyEventArgs)
            OnKeyDown(e)
        End Sub
        Friend Sub RaiseKeyUp(e As KeyEventArgs)
            OnKeyUp(e)
        End Sub
        Friend Sub RaiseKeyPress(e As KeyPressEventArgs)
            OnKeyPress(e)
        End Sub
        Friend Sub RaiseMouseUp(e As MouseEventArgs)
            OnMouseUp(e)
        End Sub
        Friend Sub RaiseDoubleClick(e As EventArgs)
            OnDoubleClick(e)
        End Sub
        Friend Sub RaiseGotFocus(e As EventArgs)
            OnGotFocus(e)
        End Sub

        ''' <summary>Runs the input map's action for a key; True when the key was mapped.</summary>
        Friend Function RunInputMap(keyData As Keys) As Boolean
            Dim action = _maps(If(_grid.IsCurrentCellInEditMode, InputMapMode.WhenAncestorOfFocused, InputMapMode.WhenFocused)).Get(keyData)
            If action Is Nothing Then Return False
            Dim e As New KeyEventArgs(keyData)
            OnKeyDown(e)
            If Not e.Handled Then action.Perform(Me)
            Return True
        End Function

        ' Moves the active cell to the next visible, focusable cell along a row (byColumn) or down
        ' a column, wrapping to the next row or column; stays put at the end of the sheet.
        Friend Sub MoveActive(byColumn As Boolean, direction As Integer)
            EnsureSynced()
            Dim s = ActiveSheet
            If s Is Nothing OrElse s.RowCount = 0 OrElse s.ColumnCount = 0 Then Return
            Dim r = s.ActiveRowIndex, c = s.ActiveColumnIndex
            Do
                If byColumn Then
                    c += direction
                    If c >= s.ColumnCount Then c = 0 : r += 1
                    If c < 0 Then c = s.ColumnCount - 1 : r -= 1
                Else
                    r += direction
                    If r >= s.RowCount Then r = 0 : c += 1
                    If r < 0 Then r = s.RowCount - 1 : c -= 1
                End If
                If r < 0 OrElse r >= s.RowCount OrElse c < 0 OrElse c >= s.ColumnCount Then Return
            Loop Until s.Columns(c).Visible AndAlso s.Rows(r).Visible AndAlso s.Cells(r, c).CanFocus
            If _grid.IsCurrentCellInEditMode Then _grid.EndEdit()
            _grid.CurrentCell = _grid(c, r)
        End Sub
#End Region

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            _init += 1
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
            _init -= 1
            If _init = 0 Then RequestSync()
        End Sub
    End Class

    ''' <summary>The grid inside FpSpread; it hands its events to the spread.</summary>
    Friend Class SpreadGrid
        Inherits DataGridView
        Private ReadOnly _spread As FpSpread
        Friend Sub New(spread As FpSpread)
            _spread = spread
            VirtualMode = True
            AllowUserToAddRows = False
            AllowUserToDeleteRows = False
            AllowUserToOrderColumns = False
            ShowCellToolTips = True
            EditMode = DataGridViewEditMode.EditOnKeystrokeOrF2
            RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.DisableResizing
            ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize
        End Sub
        Protected Overrides Sub OnCellValueNeeded(e As DataGridViewCellValueEventArgs)
            _spread.OnValueNeeded(e)
        End Sub
        Protected Overrides Sub OnCellValuePushed(e As DataGridViewCellValueEventArgs)
            _spread.OnValuePushed(e)
        End Sub
        Protected Overrides Sub OnCellFormatting(e As DataGridViewCellFormattingEventArgs)
            MyBase.OnCellFormatting(e)
            _spread.OnFormatting(e)
        End Sub
        Protected Overrides Sub OnCellPainting(e As DataGridViewCellPaintingEventArgs)
            MyBase.OnCellPainting(e)
            _spread.OnPainting(e)
        End Sub
        Protected Overrides Sub OnCellToolTipTextNeeded(e As DataGridViewCellToolTipTextNeededEventArgs)
            e.ToolTipText = _spread.NoteAt(e.RowIndex, e.ColumnIndex)
            MyBase.OnCellToolTipTextNeeded(e)
        End Sub
        Protected Overrides Sub OnCellBeginEdit(e As DataGridViewCellCancelEventArgs)
            _spread.OnBeginEdit(e)
            MyBase.OnCellBeginEdit(e)
        End Sub
        Protected Overrides Sub OnEditingControlShowing(e As DataGridViewEditingControlShowingEventArgs)
            MyBase.OnEditingControlShowing(e)
            _spread.OnEditorShowing(e)
        End Sub
        Protected Overrides Sub OnCurrentCellDirtyStateChanged(e As EventArgs)
            MyBase.OnCurrentCellDirtyStateChanged(e)
            ' Check boxes and drop-down picks take effect at once.
            If IsCurrentCellDirty AndAlso (TypeOf CurrentCell Is DataGridViewCheckBoxCell) Then CommitEdit(DataGridViewDataErrorContexts.Commit)
        End Sub
        Protected Overrides Sub OnDataError(displayErrorDialogIfNoHandler As Boolean, e As DataGridViewDataErrorEventArgs)
            ' A value the cell cannot show or take is left as it is.
            e.ThrowException = False
        End Sub
        Protected Overrides Function SetCurrentCellAddressCore(columnIndex As Integer, rowIndex As Integer, setAnchorCellAddress As Boolean, validateCurrentCell As Boolean, throughMouseClick As Boolean) As Boolean
            Dim old = CurrentCellAddress
            If Not _spread.OnMovingCell(old.Y, old.X, rowIndex, columnIndex) Then Return False
            Dim ok = MyBase.SetCurrentCellAddressCore(columnIndex, rowIndex, setAnchorCellAddress, validateCurrentCell, throughMouseClick)
            If ok Then _spread.OnMovedCell(rowIndex, columnIndex)
            Return ok
        End Function
        Protected Overrides Sub OnCellMouseClick(e As DataGridViewCellMouseEventArgs)
            MyBase.OnCellMouseClick(e)
            _spread.OnCellClick(e, False)
        End Sub
        Protected Overrides Sub OnCellMouseDoubleClick(e As DataGridViewCellMouseEventArgs)
            MyBase.OnCellMouseDoubleClick(e)
            _spread.OnCellClick(e, True)
        End Sub
        Protected Overrides Sub OnCellContentClick(e As DataGridViewCellEventArgs)
            MyBase.OnCellContentClick(e)
            _spread.OnContentClick(e)
        End Sub
        Protected Overrides Sub OnSelectionChanged(e As EventArgs)
            MyBase.OnSelectionChanged(e)
            _spread.OnGridSelectionChanged()
        End Sub
        Protected Overrides Sub OnCellMouseDown(e As DataGridViewCellMouseEventArgs)
            _spread.OnHeaderMouseDown(e)
            MyBase.OnCellMouseDown(e)
        End Sub
        Protected Overrides Sub OnMouseUp(e As MouseEventArgs)
            MyBase.OnMouseUp(e)
            _spread.OnHeaderMouseUp(e)
            _spread.RaiseMouseUp(e)
        End Sub
        Protected Overrides Sub OnDoubleClick(e As EventArgs)
            MyBase.OnDoubleClick(e)
            _spread.RaiseDoubleClick(e)
        End Sub
        Protected Overrides Sub OnGotFocus(e As EventArgs)
            MyBase.OnGotFocus(e)
            _spread.RaiseGotFocus(e)
        End Sub
        Protected Overrides Function ProcessCmdKey(ByRef msg As Message, keyData As Keys) As Boolean
            If _spread.RunInputMap(keyData) Then Return True
            Return MyBase.ProcessCmdKey(msg, keyData)
        End Function
        Protected Overrides Sub OnKeyDown(e As KeyEventArgs)
            _spread.RaiseKeyDown(e)
            If Not e.Handled Then MyBase.OnKeyDown(e)
        End Sub
        Protected Overrides Sub OnKeyUp(e As KeyEventArgs)
            _spread.RaiseKeyUp(e)
            If Not e.Handled Then MyBase.OnKeyUp(e)
        End Sub
        Protected Overrides Sub OnKeyPress(e As KeyPressEventArgs)
            _spread.RaiseKeyPress(e)
            If Not e.Handled Then MyBase.OnKeyPress(e)
        End Sub
    End Class

    ''' <summary>A grid cell shown as text and edited in an FpCombo.</summary>
    Friend Class SpreadComboCell
        Inherits DataGridViewCell
        Public Overrides ReadOnly Property EditType As Type
            Get
                Return GetType(FpCombo)
            End Get
        End Property
        Public Overrides Property ValueType As Type
            Get
                Return GetType(String)
            End Get
            Set(value As Type)
            End Set
        End Property
        Public Overrides ReadOnly Property FormattedValueType As Type
            Get
                Return GetType(String)
            End Get
        End Property
        Public Overrides Sub InitializeEditingControl(rowIndex As Integer, initialFormattedValue As Object, style As DataGridViewCellStyle)
            MyBase.InitializeEditingControl(rowIndex, initialFormattedValue, style)
            Dim combo = TryCast(DataGridView.EditingControl, FpCombo)
            If combo Is Nothing Then Return
            Dim spread = TryCast(DataGridView.Parent, FpSpread)
            If spread IsNot Nothing Then
                Dim t = spread.TypeAt(rowIndex, ColumnIndex)
                If t IsNot Nothing Then t.InitEditor(combo)
            End If
            combo.EditingControlFormattedValue = initialFormattedValue
            combo.EditingControlValueChanged = False
        End Sub
        Protected Overrides Sub Paint(g As Graphics, clipBounds As Rectangle, cellBounds As Rectangle, rowIndex As Integer, cellState As DataGridViewElementStates, value As Object, formattedValue As Object, errorText As String, cellStyle As DataGridViewCellStyle, advancedBorderStyle As DataGridViewAdvancedBorderStyle, paintParts As DataGridViewPaintParts)
            Dim selected = (cellState And DataGridViewElementStates.Selected) <> 0
            If (paintParts And DataGridViewPaintParts.Background) <> 0 Then
                Using b As New SolidBrush(If(selected AndAlso (paintParts And DataGridViewPaintParts.SelectionBackground) <> 0, cellStyle.SelectionBackColor, cellStyle.BackColor))
                    g.FillRectangle(b, cellBounds)
                End Using
            End If
            If (paintParts And DataGridViewPaintParts.Border) <> 0 Then PaintBorder(g, clipBounds, cellBounds, cellStyle, advancedBorderStyle)
            If (paintParts And DataGridViewPaintParts.ContentForeground) <> 0 Then
                TextRenderer.DrawText(g, Convert.ToString(formattedValue), cellStyle.Font, Rectangle.Inflate(cellBounds, -2, 0),
                                      If(selected, cellStyle.SelectionForeColor, cellStyle.ForeColor), TextFormatFlags.VerticalCenter Or TextFormatFlags.EndEllipsis)
            End If
        End Sub
    End Class

End Namespace
