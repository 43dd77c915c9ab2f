' Stand-in for FarPoint Spread for WinForms: the sheet model (SheetView, its header areas, rows,
' columns, cells and selections), written from 024's calls. A sheet holds its cells' values and
' styles; the FpSpread that shows it redraws when it changes. Cells are kept per row object and
' column object, so inserting, removing or moving rows and columns moves their cells with them.
Imports System.ComponentModel
Imports System.IO
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win.Spread.Model

Namespace FarPoint.Win.Spread.Model
    Public Enum ReferenceStyle
        A1
        R1C1
    End Enum
    Public Enum SelectionUnit
        Cell
        Row
    End Enum
    Public Enum SelectionPolicy
        MultiRange
        [Single]
    End Enum

    ''' <summary>A block of cells.</summary>
    Friend Class CellRange
        Friend ReadOnly Row, Column, RowCount, ColumnCount As Integer
        Public Sub New(row As Integer, column As Integer, rowCount As Integer, columnCount As Integer)
            Me.Row = row : Me.Column = column : Me.RowCount = rowCount : Me.ColumnCount = columnCount
        End Sub
    End Class
End Namespace

Namespace FarPoint.Win.Spread

    Public Enum OperationMode
        Normal
        SingleSelect
    End Enum
    Public Enum HeaderAutoText
        [Default]
        Blank
    End Enum
    Public Enum SelectionStyles
        [Default]
        SelectionColors
    End Enum

    ''' <summary>
    ''' A part of a sheet with its own cells: the data area (the sheet itself), the column header,
    ''' the row header and the column footer. Header areas share the sheet's columns (column
    ''' header, footer) or rows (row header) and have their own rows or columns on the other axis.
    ''' </summary>
    Public Class SheetArea
        Friend Sheet As SheetView
        Friend ReadOnly OwnRows As List(Of Row)
        Friend ReadOnly OwnCols As List(Of Column)
        Private ReadOnly _default As AreaStyle
        Private ReadOnly _rows As Rows
        Private ReadOnly _cols As Columns
        Private ReadOnly _cells As Cells

        Friend Sub New(sheet As SheetView, hasRows As Boolean, hasCols As Boolean)
            Me.Sheet = sheet
            If hasRows Then OwnRows = New List(Of Row)
            If hasCols Then OwnCols = New List(Of Column)
            _default = New AreaStyle(Me)
            _rows = New Rows(Me)
            _cols = New Columns(Me)
            _cells = New Cells(Me)
        End Sub

        Friend ReadOnly Property RowList As List(Of Row)
            Get
                Return If(OwnRows, Sheet.OwnRows)
            End Get
        End Property
        Friend ReadOnly Property ColList As List(Of Column)
            Get
                Return If(OwnCols, Sheet.OwnCols)
            End Get
        End Property
        Friend Function RowAt(i As Integer) As Row
            If OwnRows IsNot Nothing Then Return OwnRows(i)
            Return Sheet.OwnRows(i).Part(Me)
        End Function
        Friend Function ColAt(j As Integer) As Column
            If OwnCols IsNot Nothing Then Return OwnCols(j)
            Return Sheet.OwnCols(j).Part(Me)
        End Function

        ''' <summary>Style of the whole area; rows, columns and cells not set otherwise take it.</summary>
        Public ReadOnly Property DefaultStyle As StyleInfo
            Get
                Return _default
            End Get
        End Property
        Public ReadOnly Property Rows As Rows
            Get
                Return _rows
            End Get
        End Property
        Public ReadOnly Property Columns As Columns
            Get
                Return _cols
            End Get
        End Property
        Public ReadOnly Property Cells As Cells
            Get
                Return _cells
            End Get
        End Property

        Public Property RowCount As Integer
            Get
                Return RowList.Count
            End Get
            Set(value As Integer)
                If OwnRows Is Nothing Then
                    Sheet.RowCount = value
                    Return
                End If
                Resize(OwnRows, value, Function() New Row(Me))
            End Set
        End Property
        Public Property ColumnCount As Integer
            Get
                Return ColList.Count
            End Get
            Set(value As Integer)
                If OwnCols Is Nothing Then
                    Sheet.ColumnCount = value
                    Return
                End If
                Resize(OwnCols, value, Function() New Column(Me))
                If Me Is Sheet Then Sheet.DropStaleCells()
            End Set
        End Property
        Private Sub Resize(Of T)(list As List(Of T), count As Integer, create As Func(Of T))
            If count < 0 Then Throw New ArgumentOutOfRangeException(NameOf(count))
            If count < list.Count Then list.RemoveRange(count, list.Count - count)
            While list.Count < count
                list.Add(create())
            End While
            Sheet.Changed(True)
        End Sub

        ''' <summary>The stored style of one cell (Nothing if none and not create).</summary>
        Friend Function CellBag(row As Row, col As Column, create As Boolean) As StyleInfo
            Dim b As StyleInfo = Nothing
            If Not row.CellBags.TryGetValue(col, b) AndAlso create Then
                b = New StyleInfo
                row.CellBags(col) = b
            End If
            Return b
        End Function

        ''' <summary>A cell setting: the cell's own, else its row's, column's, the defaults'.</summary>
        Friend Function CellValue(r As Integer, c As Integer, name As String, inherit As Boolean) As Object
            Dim v As Object = Nothing
            Dim row = RowAt(r), col = ColAt(c)
            Dim b = CellBag(row, col, False)
            If b IsNot Nothing AndAlso b.Bag.TryGetValue(name, v) Then Return v
            If Not inherit Then Return Nothing
            If row.OwnValue(name, v) Then Return v
            If Me Is Sheet AndAlso Sheet.AlternatingRows.Count > 0 AndAlso Sheet.AlternatingRows.Get(r Mod Sheet.AlternatingRows.Count).Bag.TryGetValue(name, v) Then Return v
            If col.OwnValue(name, v) Then Return v
            If _rows.Default.Bag.TryGetValue(name, v) Then Return v
            If _cols.Default.Bag.TryGetValue(name, v) Then Return v
            Return _default.GetP(name)
        End Function

        ''' <summary>The cell type that applies to a cell.</summary>
        Friend Function CellTypeAt(r As Integer, c As Integer) As BaseCellType
            Return TryCast(CellValue(r, c, "CellType", True), BaseCellType)
        End Function
    End Class

    ''' <summary>An area's default style; a change redraws the sheet.</summary>
    Friend Class AreaStyle
        Inherits StyleInfo
        Private ReadOnly _area As SheetArea
        Friend Sub New(area As SheetArea)
            _area = area
        End Sub
        Friend Overrides Sub OnChanged(name As String)
            If _area.Sheet IsNot Nothing Then _area.Sheet.Changed(False)
        End Sub
    End Class

    ''' <summary>A header or footer area of a sheet.</summary>
    Public Class SheetHeader
        Inherits SheetArea
        Private _visible As Boolean = True
        Private _autoText As HeaderAutoText
        Friend Sub New(sheet As SheetView, hasRows As Boolean, hasCols As Boolean)
            MyBase.New(sheet, hasRows, hasCols)
        End Sub
        Public Property Visible As Boolean
            Get
                Return _visible
            End Get
            Set(value As Boolean)
                _visible = value : Sheet.Changed(True)
            End Set
        End Property
        ''' <summary>Blank: no row numbers or column letters where the header has no text.</summary>
        Public Property AutoText As HeaderAutoText
            Get
                Return _autoText
            End Get
            Set(value As HeaderAutoText)
                _autoText = value : Sheet.Changed(False)
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Shared by rows and columns: the style, the owning area, and for a header row or column
    ''' the sheet row or column it belongs to (size and visibility are that one's). A range
    ''' (Columns(a, b)) reads from its first member and sets every member.
    ''' </summary>
    Public MustInherit Class HeaderLine(Of T As HeaderLine(Of T))
        Inherits StyleInfo
        Friend ReadOnly Area As SheetArea
        Friend ReadOnly Main As T
        Friend IsDefault As Boolean
        Private ReadOnly _first, _last As Integer
        Private _parts As Dictionary(Of SheetArea, T)

        Friend Sub New(area As SheetArea, main As T, first As Integer, last As Integer)
            Me.Area = area : Me.Main = main : _first = first : _last = last
        End Sub
        Friend MustOverride ReadOnly Property List As List(Of T)
        Friend MustOverride Function At(i As Integer) As T
        Friend MustOverride Function NewPart(area As SheetArea) As T
        Friend MustOverride ReadOnly Property CollectionDefault As StyleInfo
        Private ReadOnly Property IsRange As Boolean
            Get
                Return _first >= 0
            End Get
        End Property

        Friend Function Part(a As SheetArea) As T
            If _parts Is Nothing Then _parts = New Dictionary(Of SheetArea, T)
            Dim p As T = Nothing
            If Not _parts.TryGetValue(a, p) Then
                p = NewPart(a)
                _parts(a) = p
            End If
            Return p
        End Function
        Friend Function OwnValue(name As String, ByRef v As Object) As Boolean
            If Main IsNot Nothing AndAlso SharedWithMain(name) Then Return Main.OwnValue(name, v)
            Return Bag.TryGetValue(name, v)
        End Function
        Private Shared Function SharedWithMain(name As String) As Boolean
            Return name = "Size" OrElse name = "Visible"
        End Function

        Friend Overrides Function GetP(name As String, Optional inherit As Boolean = True) As Object
            If IsRange Then Return At(_first).GetP(name, inherit)
            If Main IsNot Nothing AndAlso SharedWithMain(name) Then Return Main.GetP(name, inherit)
            Return MyBase.GetP(name, inherit)
        End Function
        Friend Overrides Sub SetP(name As String, value As Object)
            If IsRange Then
                For i = _first To _last
                    At(i).SetP(name, value)
                Next
            ElseIf Main IsNot Nothing AndAlso SharedWithMain(name) Then
                Main.SetP(name, value)
            Else
                MyBase.SetP(name, value)
            End If
        End Sub
        Friend Overrides Function Inherited(name As String) As Object
            If IsDefault Then Return Area.DefaultStyle.GetP(name)
            Return CollectionDefault.GetP(name)
        End Function
        Friend Overrides Sub OnChanged(name As String)
            If Area.Sheet IsNot Nothing Then Area.Sheet.Changed(name = "Size" OrElse name = "Visible" OrElse name = "CellType")
        End Sub

        ''' <summary>Position in its area.</summary>
        Friend ReadOnly Property Index As Integer
            Get
                If IsRange Then Return _first
                Return List.IndexOf(If(Main, DirectCast(Me, T)))
            End Get
        End Property
        Public Property Visible As Boolean
            Get
                Return GetOr("Visible", True)
            End Get
            Set(value As Boolean)
                SetP("Visible", value)
            End Set
        End Property
        Public Property Resizable As Boolean
            Get
                Return GetOr("Resizable", True)
            End Get
            Set(value As Boolean)
                SetP("Resizable", value)
            End Set
        End Property
        Public Property Tag As Object
            Get
                Return GetP("Tag", False)
            End Get
            Set(value As Object)
                SetP("Tag", value)
            End Set
        End Property
    End Class

    Public Class Row
        Inherits HeaderLine(Of Row)
        Friend ReadOnly CellBags As New Dictionary(Of Column, StyleInfo)
        Friend BoundItem As DataRowView
        Friend Sub New(area As SheetArea, Optional main As Row = Nothing, Optional first As Integer = -1, Optional last As Integer = -1)
            MyBase.New(area, main, first, last)
        End Sub
        Friend Overrides ReadOnly Property List As List(Of Row)
            Get
                Return Area.RowList
            End Get
        End Property
        Friend Overrides Function At(i As Integer) As Row
            Return Area.RowAt(i)
        End Function
        Friend Overrides Function NewPart(a As SheetArea) As Row
            Return New Row(a, Me)
        End Function
        Friend Overrides ReadOnly Property CollectionDefault As StyleInfo
            Get
                Return Area.Rows.Default
            End Get
        End Property
        Public Property Height As Single
            Get
                Return GetOr("Size", 20.0F)
            End Get
            Set(value As Single)
                SetP("Size", value)
            End Set
        End Property
        ''' <summary>Takes this row (and its cells) out of the sheet.</summary>
        Public Sub Remove()
            Dim i = Index
            If i >= 0 Then Area.Sheet.RemoveRows(i, 1)
        End Sub
    End Class

    Public Class Column
        Inherits HeaderLine(Of Column)
        Friend Sub New(area As SheetArea, Optional main As Column = Nothing, Optional first As Integer = -1, Optional last As Integer = -1)
            MyBase.New(area, main, first, last)
        End Sub
        Friend Overrides ReadOnly Property List As List(Of Column)
            Get
                Return Area.ColList
            End Get
        End Property
        Friend Overrides Function At(i As Integer) As Column
            Return Area.ColAt(i)
        End Function
        Friend Overrides Function NewPart(a As SheetArea) As Column
            Return New Column(a, Me)
        End Function
        Friend Overrides ReadOnly Property CollectionDefault As StyleInfo
            Get
                Return Area.Columns.Default
            End Get
        End Property
        Public Property Width As Single
            Get
                Return GetOr("Size", 64.0F)
            End Get
            Set(value As Single)
                SetP("Size", value)
            End Set
        End Property
        ''' <summary>The column's caption: the text of its cell in the last column-header row.</summary>
        Public Property Label As String
            Get
                Dim h = Area.Sheet.ColumnHeader
                If h.RowCount = 0 OrElse Index < 0 Then Return ""
                Return h.Cells(h.RowCount - 1, Index).Text
            End Get
            Set(value As String)
                Dim h = Area.Sheet.ColumnHeader
                If h.RowCount = 0 Then Return
                h.Cells(h.RowCount - 1, Index).Text = value
            End Set
        End Property
        ''' <summary>Name of the bound data column this column shows.</summary>
        Friend Property DataField As String
            Get
                Return GetOr(Of String)("DataField", "", False)
            End Get
            Set(value As String)
                SetP("DataField", value)
            End Set
        End Property
    End Class

    ''' <summary>The rows of an area: Rows(i), Rows(first, last), Get, Count, Default.</summary>
    Public Class Rows
        Private ReadOnly _area As SheetArea
        Private ReadOnly _default As Row
        Friend Sub New(area As SheetArea)
            _area = area
            _default = New Row(area) With {.IsDefault = True}
        End Sub
        Default Public ReadOnly Property Item(index As Integer) As Row
            Get
                Return _area.RowAt(index)
            End Get
        End Property
        Default Public ReadOnly Property Item(first As Integer, last As Integer) As Row
            Get
                Return New Row(_area, Nothing, first, last)
            End Get
        End Property
        Public Function [Get](index As Integer) As Row
            Return _area.RowAt(index)
        End Function
        Public ReadOnly Property Count As Integer
            Get
                Return _area.RowCount
            End Get
        End Property
        Public ReadOnly Property [Default] As Row
            Get
                Return _default
            End Get
        End Property
    End Class

    ''' <summary>The columns of an area: Columns(i), Columns(first, last), Get, Count, Default.</summary>
    Public Class Columns
        Private ReadOnly _area As SheetArea
        Private ReadOnly _default As Column
        Friend Sub New(area As SheetArea)
            _area = area
            _default = New Column(area) With {.IsDefault = True}
        End Sub
        Default Public ReadOnly Property Item(index As Integer) As Column
            Get
                Return _area.ColAt(index)
            End Get
        End Property
        Default Public ReadOnly Property Item(first As Integer, last As Integer) As Column
            Get
                Return New Column(_area, Nothing, first, last)
            End Get
        End Property
        Public Function [Get](index As Integer) As Column
            Return _area.ColAt(index)
        End Function
        Public ReadOnly Property Count As Integer
            Get
                Return _area.ColumnCount
            End Get
        End Property
        Public ReadOnly Property [Default] As Column
            Get
                Return _default
            End Get
        End Property
    End Class

    ''' <summary>The cells of an area: Cells(row, column) or Cells(row, column, lastRow, lastColumn).</summary>
    Public Class Cells
        Private ReadOnly _area As SheetArea
        Friend Sub New(area As SheetArea)
            _area = area
        End Sub
        Default Public ReadOnly Property Item(row As Integer, column As Integer) As Cell
            Get
                Return New Cell(_area, row, column, row, column)
            End Get
        End Property
        Default Public ReadOnly Property Item(row As Integer, column As Integer, row2 As Integer, column2 As Integer) As Cell
            Get
                Return New Cell(_area, row, column, row2, column2)
            End Get
        End Property
        Public Function [Get](row As Integer, column As Integer) As Cell
            Return New Cell(_area, row, column, row, column)
        End Function
    End Class

    ''' <summary>
    ''' A cell, or a block of cells: reading gives the first cell's setting, setting changes all.
    ''' Text is the value as the cell type shows it; setting Text stores the value the cell type
    ''' reads from it.
    ''' </summary>
    Public Class Cell
        Inherits StyleInfo
        Private ReadOnly _area As SheetArea
        Private ReadOnly _r1, _c1, _r2, _c2 As Integer
        Friend Sub New(area As SheetArea, r1 As Integer, c1 As Integer, r2 As Integer, c2 As Integer)
            _area = area
            If r1 < 0 OrElse c1 < 0 OrElse r2 >= area.RowCount OrElse c2 >= area.ColumnCount Then Throw New ArgumentOutOfRangeException("row/column", "Cell " & r1 & "," & c1 & " is outside the sheet.")
            _r1 = r1 : _c1 = c1 : _r2 = Math.Max(r1, r2) : _c2 = Math.Max(c1, c2)
        End Sub
        Friend Overrides Function GetP(name As String, Optional inherit As Boolean = True) As Object
            Return _area.CellValue(_r1, _c1, name, inherit)
        End Function
        Friend Overrides Sub SetP(name As String, value As Object)
            For r = _r1 To _r2
                Dim row = _area.RowAt(r)
                For c = _c1 To _c2
                    Dim col = _area.ColAt(c)
                    _area.CellBag(row, col, True).Bag(name) = value
                    If name = "Value" AndAlso row.BoundItem IsNot Nothing AndAlso col.DataField <> "" Then WriteBack(row.BoundItem, col.DataField, value)
                Next
            Next
            _area.Sheet.Changed(name = "CellType")
        End Sub
        ' A bound cell's new value goes into its data row; a value the column cannot take leaves the row as it was.
        Private Shared Sub WriteBack(item As DataRowView, field As String, value As Object)
            Try
                item.Row(field) = If(value, DBNull.Value)
            Catch ex As ArgumentException
            Catch ex As FormatException
            Catch ex As InvalidCastException
            End Try
        End Sub

        Friend ReadOnly Property Type As BaseCellType
            Get
                Return TryCast(GetP("CellType"), BaseCellType)
            End Get
        End Property

        Public Property Value As Object
            Get
                Return GetP("Value", False)
            End Get
            Set(v As Object)
                SetP("Value", If(IsDBNull(v), Nothing, v))
                Dim ed = Editor()
                If ed IsNot Nothing Then _area.Sheet.Spread.SetEditorText(ed, StoredText())
            End Set
        End Property
        ''' <summary>The cell's text; while the cell is in edit, the text in its editor.</summary>
        Public Property Text As String
            Get
                Dim ed = Editor()
                Return If(ed IsNot Nothing, ed.Text, StoredText())
            End Get
            Set(s As String)
                Dim t = Type
                Value = If(t IsNot Nothing, t.Parse(s), s)
            End Set
        End Property
        Private Function StoredText() As String
            Dim t = Type
            Dim v = Value
            If t IsNot Nothing Then Return t.Format(v)
            Return If(v Is Nothing, "", Convert.ToString(v))
        End Function
        ' The editor of this cell while it is in edit; Nothing when it is not.
        Private Function Editor() As Control
            Dim spread = If(_area Is _area.Sheet, _area.Sheet.Spread, Nothing)
            Return If(spread Is Nothing, Nothing, spread.EditorOf(_area.Sheet, _r1, _c1))
        End Function
        Public Property Tag As Object
            Get
                Return GetP("Tag", False)
            End Get
            Set(v As Object)
                SetP("Tag", v)
            End Set
        End Property
        ''' <summary>A note shown as the cell's tool tip.</summary>
        Public Property Note As String
            Get
                Return GetOr(Of String)("Note", "", False)
            End Get
            Set(v As String)
                SetP("Note", v)
            End Set
        End Property
        ''' <summary>How many columns the cell's content may run across.</summary>
        Public Property ColumnSpan As Integer
            Get
                Return GetOr("ColumnSpan", 1, False)
            End Get
            Set(v As Integer)
                SetP("ColumnSpan", v)
            End Set
        End Property
    End Class

    ''' <summary>Styles applied to rows in turn (row i takes style i mod Count).</summary>
    Public Class AlternatingRows
        Private ReadOnly _styles As New List(Of StyleInfo)
        Private ReadOnly _sheet As SheetView
        Friend Sub New(sheet As SheetView)
            _sheet = sheet
        End Sub
        Friend ReadOnly Property Count As Integer
            Get
                Return _styles.Count
            End Get
        End Property
        Default Public ReadOnly Property Item(index As Integer) As StyleInfo
            Get
                Return [Get](index)
            End Get
        End Property
        Public Function [Get](index As Integer) As StyleInfo
            While _styles.Count <= index
                _styles.Add(New AreaStyle(_sheet))
            End While
            Return _styles(index)
        End Function
    End Class

    ''' <summary>How grid lines are drawn: None hides them, otherwise they take the colour.</summary>
    Public Enum GridLineType
        None
        Flat
    End Enum
    Public Class GridLine
        Friend ReadOnly Type As GridLineType
        Friend ReadOnly Color As Color
        ''' <summary>
        ''' The highlight, shadow and width arguments are ignored in this stub, which keeps only the
        ''' line type and colour; FarPoint's GridLine keeps all of them and exposes them as
        ''' properties.
        ''' </summary>
        Public Sub New(type As GridLineType, color As Color, highlight As Color, shadow As Color, width As Integer)
            Me.Type = type : Me.Color = color
        End Sub
    End Class

    ''' <summary>
    ''' A sheet: its cells, rows, columns, header areas, the active cell and selections, a data
    ''' source it can be filled from, and text-file export.
    ''' </summary>
    Public Class SheetView
        Inherits SheetArea
        Implements ISupportInitialize

        Friend Spread As FpSpread
        Private _columnHeader, _rowHeader, _columnFooter As SheetHeader
        Private _corner, _footerCorner As AreaStyle
        Private _alternating As AlternatingRows
        Private _activeRow, _activeCol As Integer
        Private ReadOnly _selections As New List(Of CellRange)
        Private _dataSource As Object
        Private _frozenCols As Integer
        Private _operationMode As OperationMode
        Private _selectionUnit As SelectionUnit
        Private _selectionPolicy As SelectionPolicy
        Private _skin As SheetSkin
        Private _hLine, _vLine As GridLine
        Private _suspend As Integer

        Public Sub New()
            MyBase.New(Nothing, True, True)
            Sheet = Me
            Reset()
        End Sub

        ''' <summary>Back to a new sheet: 500 rows, 26 columns, one header row and column, no styles.</summary>
        Public Sub Reset()
            _suspend += 1
            OwnRows.Clear() : OwnCols.Clear()
            DefaultStyle.Bag.Clear() : Rows.Default.Bag.Clear() : Columns.Default.Bag.Clear()
            _columnHeader = New SheetHeader(Me, True, False) With {.RowCount = 1}
            _rowHeader = New SheetHeader(Me, False, True) With {.ColumnCount = 1}
            _columnFooter = New SheetHeader(Me, True, False) With {.Visible = False}
            _corner = New AreaStyle(Me) : _footerCorner = New AreaStyle(Me)
            _alternating = New AlternatingRows(Me)
            _selections.Clear()
            _activeRow = 0 : _activeCol = 0 : _frozenCols = 0
            _operationMode = OperationMode.Normal : _selectionUnit = SelectionUnit.Cell : _selectionPolicy = SelectionPolicy.MultiRange
            _skin = Nothing : _hLine = Nothing : _vLine = Nothing
            _dataSource = Nothing
            RowCount = 500
            ColumnCount = 26
            _suspend -= 1
            Changed(True)
        End Sub

        Friend Sub Changed(structural As Boolean)
            If _suspend = 0 AndAlso Spread IsNot Nothing Then Spread.SheetChanged(Me, structural)
        End Sub
        Friend Sub DropStaleCells()
            Dim live As New HashSet(Of Column)(OwnCols)
            For Each r In OwnRows
                For Each c In r.CellBags.Keys.Where(Function(k) k.Area Is Me AndAlso Not live.Contains(k)).ToList()
                    r.CellBags.Remove(c)
                Next
            Next
        End Sub

        Public Property SheetName As String = "Sheet1"
        Public Property ReferenceStyle As ReferenceStyle
        Public Property RangeGroupBackgroundColor As Color
        Public Property SelectionStyle As SelectionStyles
        Public Property DataAutoSizeColumns As Boolean = True
        ''' <summary>Back colour of selected cells.</summary>
        Public Property SelectionBackColor As Color = SystemColors.Highlight

        Public ReadOnly Property ColumnHeader As SheetHeader
            Get
                Return _columnHeader
            End Get
        End Property
        Public ReadOnly Property RowHeader As SheetHeader
            Get
                Return _rowHeader
            End Get
        End Property
        Public ReadOnly Property ColumnFooter As SheetHeader
            Get
                Return _columnFooter
            End Get
        End Property
        Public ReadOnly Property SheetCornerStyle As StyleInfo
            Get
                Return _corner
            End Get
        End Property
        Public ReadOnly Property ColumnFooterSheetCornerStyle As StyleInfo
            Get
                Return _footerCorner
            End Get
        End Property
        Public ReadOnly Property AlternatingRows As AlternatingRows
            Get
                Return _alternating
            End Get
        End Property
        Public Property ActiveSkin As SheetSkin
            Get
                Return _skin
            End Get
            Set(value As SheetSkin)
                _skin = value : Changed(True)
            End Set
        End Property
        Public Property HorizontalGridLine As GridLine
            Get
                Return _hLine
            End Get
            Set(value As GridLine)
                _hLine = value : Changed(True)
            End Set
        End Property
        Public Property VerticalGridLine As GridLine
            Get
                Return _vLine
            End Get
            Set(value As GridLine)
                _vLine = value : Changed(True)
            End Set
        End Property
        ''' <summary>SingleSelect: whole rows are picked, one at a time, and nothing is edited.</summary>
        Public Property OperationMode As OperationMode
            Get
                Return _operationMode
            End Get
            Set(value As OperationMode)
                _operationMode = value : Changed(True)
            End Set
        End Property
        Public Property SelectionUnit As SelectionUnit
            Get
                Return _selectionUnit
            End Get
            Set(value As SelectionUnit)
                _selectionUnit = value : Changed(True)
            End Set
        End Property
        Public Property SelectionPolicy As SelectionPolicy
            Get
                Return _selectionPolicy
            End Get
            Set(value As SelectionPolicy)
                _selectionPolicy = value : Changed(True)
            End Set
        End Property
        ''' <summary>Columns kept in view on the left while scrolling sideways.</summary>
        Public Property FrozenColumnCount As Integer
            Get
                Return _frozenCols
            End Get
            Set(value As Integer)
                _frozenCols = value : Changed(True)
            End Set
        End Property

        Public Shadows Property RowCount As Integer
            Get
                Return OwnRows.Count
            End Get
            Set(value As Integer)
                MyBase.RowCount = value
                ClampActive()
            End Set
        End Property
        Public Shadows Property ColumnCount As Integer
            Get
                Return OwnCols.Count
            End Get
            Set(value As Integer)
                MyBase.ColumnCount = value
                ClampActive()
            End Set
        End Property

        Public Property ActiveRowIndex As Integer
            Get
                Return _activeRow
            End Get
            Set(value As Integer)
                SetActiveCell(value, _activeCol)
            End Set
        End Property
        Public Property ActiveColumnIndex As Integer
            Get
                Return _activeCol
            End Get
            Set(value As Integer)
                SetActiveCell(_activeRow, value)
            End Set
        End Property
        Public Sub SetActiveCell(row As Integer, column As Integer)
            SetActiveCell(row, column, False)
        End Sub
        ''' <summary>Moves the active cell; clearSelection True also drops the selections.</summary>
        Public Sub SetActiveCell(row As Integer, column As Integer, clearSelection As Boolean)
            If clearSelection Then _selections.Clear()
            _activeRow = row : _activeCol = column
            Changed(False)
            If Spread IsNot Nothing Then Spread.ActiveCellMoved(Me)
        End Sub
        ' The grid moved the active cell (user action).
        Friend Sub SetActiveFromGrid(row As Integer, column As Integer)
            _activeRow = row : _activeCol = column
        End Sub
        Private Sub ClampActive()
            _activeRow = Math.Max(0, Math.Min(_activeRow, OwnRows.Count - 1))
            _activeCol = Math.Max(0, Math.Min(_activeCol, OwnCols.Count - 1))
        End Sub

        ''' <summary>Adds a block to the selection (count -1 means to the end).</summary>
        Public Sub AddSelection(row As Integer, column As Integer, rowCount As Integer, columnCount As Integer)
            If _selectionPolicy = SelectionPolicy.Single Then _selections.Clear()
            _selections.Add(New CellRange(row, column, rowCount, columnCount))
            Changed(False)
            If Spread IsNot Nothing Then Spread.SelectionSet(Me)
        End Sub
        Friend ReadOnly Property Selections As List(Of CellRange)
            Get
                Return _selections
            End Get
        End Property

        Public Function GetCellType(row As Integer, column As Integer) As ICellType
            Return CellTypeAt(row, column)
        End Function

        ''' <summary>Inserts empty rows before index.</summary>
        Public Sub AddRows(index As Integer, count As Integer)
            For i = 1 To count
                OwnRows.Insert(index, New Row(Me))
            Next
            Changed(True)
        End Sub
        Friend Sub RemoveRows(index As Integer, count As Integer)
            OwnRows.RemoveRange(index, count)
            ClampActive()
            Changed(True)
        End Sub
        ''' <summary>Inserts empty columns before index; the cells to their right move with their columns.</summary>
        Public Sub AddColumns(index As Integer, count As Integer)
            For i = 1 To count
                OwnCols.Insert(index, New Column(Me))
            Next
            Changed(True)
        End Sub
        Friend Sub MoveRow(from As Integer, [to] As Integer)
            Dim r = OwnRows(from)
            OwnRows.RemoveAt(from)
            OwnRows.Insert([to], r)
            Changed(True)
        End Sub
        ''' <summary>Moves a column to another place; its settings, header and cells go with it (moveData).</summary>
        Public Sub MoveColumn(from As Integer, [to] As Integer, moveData As Boolean)
            Dim c = OwnCols(from)
            OwnCols.RemoveAt(from)
            OwnCols.Insert([to], c)
            Changed(True)
        End Sub

        ''' <summary>
        ''' Fills the sheet from a DataTable, DataView or DataSet (its first table): one column per
        ''' data column (labelled with its name), one row per record. Edits go back to the records.
        ''' </summary>
        Public Property DataSource As Object
            Get
                Return _dataSource
            End Get
            Set(value As Object)
                _dataSource = value
                Dim view As DataView = Nothing
                If TypeOf value Is DataSet Then
                    If DirectCast(value, DataSet).Tables.Count > 0 Then view = DirectCast(value, DataSet).Tables(0).DefaultView
                ElseIf TypeOf value Is DataTable Then
                    view = DirectCast(value, DataTable).DefaultView
                ElseIf TypeOf value Is DataView Then
                    view = DirectCast(value, DataView)
                End If
                _suspend += 1
                OwnRows.Clear() : OwnCols.Clear()
                If view IsNot Nothing Then
                    For Each dc As DataColumn In view.Table.Columns
                        Dim c As New Column(Me)
                        OwnCols.Add(c)
                        c.DataField = dc.ColumnName
                        c.Label = dc.ColumnName
                        If dc.DataType Is GetType(Boolean) Then c.CellType = New CheckBoxCellType
                    Next
                    For Each drv As DataRowView In view
                        Dim r As New Row(Me) With {.BoundItem = drv}
                        OwnRows.Add(r)
                        For i = 0 To OwnCols.Count - 1
                            Dim v = drv(i)
                            If Not IsDBNull(v) Then CellBag(r, OwnCols(i), True).Bag("Value") = v
                        Next
                    Next
                    ' DataAutoSizeColumns: each column as wide as its widest text.
                    If DataAutoSizeColumns Then
                        For i = 0 To OwnCols.Count - 1
                            Dim ci = i
                            OwnCols(i).Width = 8 + Enumerable.Range(0, OwnRows.Count).Select(Function(r) Cells(r, ci).Text).
                                Concat({OwnCols(i).Label}).Max(Function(t) TextRenderer.MeasureText(t, SystemFonts.DefaultFont).Width)
                        Next
                    End If
                End If
                ClampActive()
                _suspend -= 1
                Changed(True)
            End Set
        End Property

        ''' <summary>
        ''' Writes the sheet to a text file: a line of column labels, then one line per row, cells
        ''' separated by tabs. unformatted True writes the stored values, False the shown text.
        ''' Returns False when the file cannot be written.
        ''' </summary>
        Public Function SaveTextFile(fileName As String, unformatted As Boolean) As Boolean
            Try
                Using w As New StreamWriter(fileName, False, Text.Encoding.UTF8)
                    w.WriteLine(String.Join(vbTab, Enumerable.Range(0, ColumnCount).Select(Function(c) Columns(c).Label)))
                    For r = 0 To RowCount - 1
                        Dim rr = r
                        w.WriteLine(String.Join(vbTab, Enumerable.Range(0, ColumnCount).Select(Function(c) CellString(Cells(rr, c), unformatted))))
                    Next
                End Using
                Return True
            Catch ex As IOException
                Return False
            Catch ex As UnauthorizedAccessException
                Return False
            End Try
        End Function
        Private Shared Function CellString(c As Cell, unformatted As Boolean) As String
            If Not unformatted Then Return c.Text
            Return If(c.Value Is Nothing, "", Convert.ToString(c.Value, Globalization.CultureInfo.InvariantCulture))
        End Function

        ''' <summary>A copy of the sheet: sizes, header texts, styles and cell values.</summary>
        Public Function Clone() As SheetView
            Dim s As New SheetView
            s._suspend += 1
            s.SheetName = SheetName
            s.RowCount = RowCount : s.ColumnCount = ColumnCount
            s.ColumnHeader.RowCount = ColumnHeader.RowCount : s.RowHeader.ColumnCount = RowHeader.ColumnCount
            s._frozenCols = _frozenCols : s._operationMode = _operationMode
            s._selectionUnit = _selectionUnit : s._selectionPolicy = _selectionPolicy
            CopyArea(Me, s) : CopyArea(ColumnHeader, s.ColumnHeader) : CopyArea(RowHeader, s.RowHeader)
            s._suspend -= 1
            Return s
        End Function
        Private Shared Sub CopyArea(src As SheetArea, dst As SheetArea)
            CopyBag(src.DefaultStyle, dst.DefaultStyle)
            CopyBag(src.Rows.Default, dst.Rows.Default)
            CopyBag(src.Columns.Default, dst.Columns.Default)
            For c = 0 To src.ColumnCount - 1
                CopyBag(src.ColAt(c), dst.ColAt(c))
            Next
            For r = 0 To src.RowCount - 1
                Dim sr = src.RowAt(r), dr = dst.RowAt(r)
                CopyBag(sr, dr)
                For c = 0 To src.ColumnCount - 1
                    Dim b = src.CellBag(sr, src.ColAt(c), False)
                    If b IsNot Nothing Then CopyBag(b, dst.CellBag(dr, dst.ColAt(c), True))
                Next
            Next
        End Sub
        Private Shared Sub CopyBag(a As StyleInfo, b As StyleInfo)
            For Each kv In a.Bag
                b.Bag(kv.Key) = kv.Value
            Next
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            _suspend += 1
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
            _suspend -= 1
            Changed(True)
        End Sub
    End Class

    ''' <summary>The sheets of a spread.</summary>
    Public Class SheetViewCollection
        Inherits Collections.ObjectModel.Collection(Of SheetView)
        Private ReadOnly _spread As FpSpread
        Friend Sub New(spread As FpSpread)
            _spread = spread
        End Sub
        Public Sub AddRange(sheets As SheetView())
            For Each s In sheets
                Add(s)
            Next
        End Sub
        Protected Overrides Sub InsertItem(index As Integer, item As SheetView)
            MyBase.InsertItem(index, item)
            item.Spread = _spread
            _spread.SheetChanged(item, True)
        End Sub
    End Class

End Namespace
