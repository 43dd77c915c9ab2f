' Stand-in for DevExpress.Web.ASPxGridView (ASPxGridView, its columns, settings, total summary and
' event arguments), DevExpress.Web.Data (row deleting and updating arguments) and
' DevExpress.Web.ASPxGridView.Export.ASPxGridViewExporter, as the PharmaNet web pages call them.
' The grid holds an ASP.NET GridView that renders a plain HTML table, pages, keeps the key field in
' DataKeyNames, and a client-side PerformCallback(argument) is carried by an ordinary postback that
' raises CustomCallback. Written from the pages' calls; not the vendor's code.
Imports System.Collections.Specialized
Imports System.ComponentModel
Imports DevExpress.Web.Data
Imports DevExpress.Utils
Imports DevExpress.XtraPrinting

Namespace DevExpress.Web.Data
    Public Class ASPxDataDeletingEventArgs
        Inherits CancelEventArgs
        Public Sub New(keys As OrderedDictionary)
            Me.Keys = keys
        End Sub
        Public ReadOnly Property Keys As OrderedDictionary
    End Class

    Public Class ASPxDataUpdatingEventArgs
        Inherits CancelEventArgs
        Public Sub New(keys As OrderedDictionary, newValues As OrderedDictionary)
            Me.Keys = keys
            Me.NewValues = newValues
        End Sub
        Public ReadOnly Property Keys As OrderedDictionary
        Public ReadOnly Property NewValues As OrderedDictionary
    End Class
End Namespace

Namespace DevExpress.Web.ASPxGridView
    Public Enum GridViewRowType
        Data
        Header
        Footer
        Title
        GroupFooter
        EmptyDataRow
        Pager
    End Enum

    ''' <summary>A bound column: FieldName is the GridView's DataField, Caption its header text.</summary>
    Public Class GridViewDataColumn
        Inherits BoundField
        Public Property FieldName As String
            Get
                Return DataField
            End Get
            Set(value As String)
                DataField = value
            End Set
        End Property
        Public Property Caption As String
            Get
                Return HeaderText
            End Get
            Set(value As String)
                HeaderText = value
            End Set
        End Property
        Protected Overrides Function FormatDataValue(dataValue As Object, encode As Boolean) As String
            Dim text = MyBase.FormatDataValue(dataValue, False)
            Dim grid = TryCast(Control?.Parent, ASPxGridView)
            If grid IsNot Nothing Then text = grid.DisplayText(Me, dataValue, text)
            ' An empty value comes back as the cell's "&nbsp;", which stays markup.
            Return If(encode AndAlso text <> "&nbsp;", HttpUtility.HtmlEncode(text), text)
        End Function
    End Class

    Public Class GridViewDataTextColumn
        Inherits GridViewDataColumn
    End Class

    Public Class ImageProperties
        Public Property Url As String = ""
    End Class

    Public Class GridViewCommandColumnCustomButton
        Public Property ID As String = ""
        Public Property Text As String = ""
        <PersistenceMode(PersistenceMode.InnerProperty)>
        Public ReadOnly Property Image As New ImageProperties
    End Class

    ''' <summary>The GridView's command field (edit, delete, select) with custom image buttons, each
    ''' initialized per row through the grid's CustomButtonInitialize event.</summary>
    Public Class GridViewCommandColumn
        Inherits CommandField
        <PersistenceMode(PersistenceMode.InnerProperty)>
        Public ReadOnly Property CustomButtons As New List(Of GridViewCommandColumnCustomButton)

        Public Overrides Sub InitializeCell(cell As DataControlFieldCell, cellType As DataControlCellType, rowState As DataControlRowState, rowIndex As Integer)
            MyBase.InitializeCell(cell, cellType, rowState, rowIndex)
            If cellType = DataControlCellType.DataCell AndAlso CustomButtons.Count > 0 Then AddHandler cell.DataBinding, AddressOf BindCustomButtons
        End Sub

        Private Sub BindCustomButtons(sender As Object, e As EventArgs)
            Dim cell = CType(sender, DataControlFieldCell)
            Dim row = CType(cell.NamingContainer, GridViewRow)
            Dim grid = TryCast(Control?.Parent, ASPxGridView)
            For Each b In CustomButtons
                Dim shown As New GridViewCommandColumnCustomButton With {.ID = b.ID, .Text = b.Text}
                shown.Image.Url = b.Image.Url
                ' The custom buttons render as plain images tagged with data attributes, and a
                ' click on one raises no server event here, unlike DevExpress, where a custom
                ' button click raises CustomButtonCallback.
                If grid IsNot Nothing Then grid.OnCustomButtonInitialize(New ASPxGridViewCustomButtonEventArgs(shown))
                Dim img As New WebControls.Image With {.ImageUrl = shown.Image.Url, .AlternateText = shown.Text, .ToolTip = shown.Text}
                img.Attributes("data-button") = shown.ID
                If grid IsNot Nothing AndAlso grid.KeyFieldName <> "" Then img.Attributes("data-key") = StandIn.Rows.Text(StandIn.Rows.Value(row.DataItem, grid.KeyFieldName))
                cell.Controls.Add(img)
            Next
        End Sub
    End Class

    ''' <summary>The grid's columns; one is found by position, or by field name or caption.</summary>
    Public Class GridViewColumnCollection
        Implements IList
        Private ReadOnly fields As DataControlFieldCollection
        Friend Sub New(fields As DataControlFieldCollection)
            Me.fields = fields
        End Sub
        Default Public ReadOnly Property Item(name As String) As DataControlField
            Get
                For Each f As DataControlField In fields
                    Dim c = TryCast(f, GridViewDataColumn)
                    If (c IsNot Nothing AndAlso c.FieldName = name) OrElse f.HeaderText = name Then Return f
                Next
                Return Nothing
            End Get
        End Property
        Public Function Add(column As Object) As Integer Implements IList.Add
            fields.Add(CType(column, DataControlField))
            Return fields.Count - 1
        End Function
        Public ReadOnly Property Count As Integer Implements ICollection.Count
            Get
                Return fields.Count
            End Get
        End Property
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return fields.GetEnumerator()
        End Function
        Private Property ListItem(index As Integer) As Object Implements IList.Item
            Get
                Return fields(index)
            End Get
            Set(value As Object)
                fields.RemoveAt(index)
                fields.Insert(index, CType(value, DataControlField))
            End Set
        End Property
        Private Sub Clear() Implements IList.Clear
            fields.Clear()
        End Sub
        Private Function Contains(value As Object) As Boolean Implements IList.Contains
            Return fields.Contains(CType(value, DataControlField))
        End Function
        Private Function IndexOf(value As Object) As Integer Implements IList.IndexOf
            Return fields.IndexOf(CType(value, DataControlField))
        End Function
        Private Sub Insert(index As Integer, value As Object) Implements IList.Insert
            fields.Insert(index, CType(value, DataControlField))
        End Sub
        Private Sub Remove(value As Object) Implements IList.Remove
            fields.Remove(CType(value, DataControlField))
        End Sub
        Private Sub RemoveAt(index As Integer) Implements IList.RemoveAt
            fields.RemoveAt(index)
        End Sub
        Private ReadOnly Property IsReadOnly As Boolean Implements IList.IsReadOnly
            Get
                Return False
            End Get
        End Property
        Private ReadOnly Property IsFixedSize As Boolean Implements IList.IsFixedSize
            Get
                Return False
            End Get
        End Property
        Private Sub CopyTo(array As Array, index As Integer) Implements ICollection.CopyTo
            CType(fields, ICollection).CopyTo(array, index)
        End Sub
        Private ReadOnly Property SyncRoot As Object Implements ICollection.SyncRoot
            Get
                Return Me
            End Get
        End Property
        Private ReadOnly Property IsSynchronized As Boolean Implements ICollection.IsSynchronized
            Get
                Return False
            End Get
        End Property
    End Class

    Public Class ASPxGridViewSettings
        Public Property VerticalScrollableHeight As Integer
    End Class

    Public Class ASPxGridViewText
        Private ReadOnly state As StateBag
        Friend Sub New(state As StateBag)
            Me.state = state
        End Sub
        ''' <summary>The title shown above the grid (HTML) and on exported files (text).</summary>
        Public Property Title As String
            Get
                Return If(CStr(state("Title")), "")
            End Get
            Set(value As String)
                state("Title") = value
            End Set
        End Property
    End Class

    Public Class GridViewStyles
        Public ReadOnly Property TitlePanel As New TableItemStyle
    End Class

    ''' <summary>A total shown in the grid's footer under its column, over all bound rows.</summary>
    Public Class ASPxSummaryItem
        Public Property FieldName As String = ""
        Public Property ShowInColumn As String = ""
        Public Property SummaryType As DevExpress.Data.SummaryItemType = DevExpress.Data.SummaryItemType.Sum
        Public Property DisplayFormat As String = ""
        Friend Value As Object

        Friend Sub Compute(items As IList)
            Dim values = items.Cast(Of Object)().Select(Function(i) StandIn.Rows.Value(i, FieldName)).Where(Function(v) v IsNot Nothing AndAlso Not TypeOf v Is DBNull).ToList()
            Dim nums = values.Where(Function(v) IsNumeric(v)).Select(Function(v) Convert.ToDecimal(v)).ToList()
            Select Case SummaryType
                Case DevExpress.Data.SummaryItemType.Sum : Value = nums.Sum()
                Case DevExpress.Data.SummaryItemType.Count : Value = values.Count
                Case DevExpress.Data.SummaryItemType.Average : Value = If(nums.Count > 0, nums.Average(), CObj(Nothing))
                Case DevExpress.Data.SummaryItemType.Min : Value = If(nums.Count > 0, nums.Min(), CObj(Nothing))
                Case DevExpress.Data.SummaryItemType.Max : Value = If(nums.Count > 0, nums.Max(), CObj(Nothing))
                Case Else : Value = Nothing
            End Select
        End Sub

        Public ReadOnly Property Text As String
            Get
                If Value Is Nothing Then Return ""
                ' With an empty DisplayFormat this stub shows the bare value, while DevExpress
                ' puts the summary type before it, as in "Sum=1234".
                Return String.Format(If(DisplayFormat = "", "{0}", DisplayFormat), Value)
            End Get
        End Property

        Friend ReadOnly Property Column As String
            Get
                Return If(ShowInColumn <> "", ShowInColumn, FieldName)
            End Get
        End Property
    End Class

    Public Class ASPxSummaryItemCollection
        Inherits List(Of ASPxSummaryItem)
        Public Overrides Function ToString() As String
            Return String.Join(" ", Me.Select(Function(s) s.Text))
        End Function
    End Class

    Public Class ASPxGridViewSelection
        Private ReadOnly grid As GridView
        Friend Sub New(grid As GridView)
            Me.grid = grid
        End Sub
        Public Sub UnselectAll()
            ' Selection here can only clear the GridView's single SelectedIndex on the current
            ' page; DevExpress keeps a selection of many rows across pages.
            grid.SelectedIndex = -1
        End Sub
    End Class

    Public Class ASPxGridViewCustomCallbackEventArgs
        Inherits EventArgs
        Public Sub New(parameters As String)
            Me.Parameters = parameters
        End Sub
        Public ReadOnly Property Parameters As String
    End Class

    Public Class ASPxGridViewTableRowEventArgs
        Inherits EventArgs
        Public Sub New(row As GridViewRow, rowType As GridViewRowType)
            Me.Row = row
            Me.RowType = rowType
        End Sub
        Public ReadOnly Property Row As TableRow
        Public ReadOnly Property RowType As GridViewRowType
        ''' <summary>A field of the row's data item (while the row is bound).</summary>
        Public Function GetValue(fieldName As String) As Object
            Return StandIn.Rows.Value(CType(Row, GridViewRow).DataItem, fieldName)
        End Function
    End Class

    Public Class ASPxGridViewColumnDisplayTextEventArgs
        Inherits EventArgs
        Public Sub New(column As GridViewDataColumn, value As Object, displayText As String)
            Me.Column = column
            Me.Value = value
            Me.DisplayText = displayText
        End Sub
        Public ReadOnly Property Column As GridViewDataColumn
        Public ReadOnly Property Value As Object
        Public Property DisplayText As String
    End Class

    Public Class ASPxGridViewCustomButtonEventArgs
        Inherits EventArgs
        Public Sub New(button As GridViewCommandColumnCustomButton)
            Me.Button = button
        End Sub
        Public ReadOnly Property Button As GridViewCommandColumnCustomButton
    End Class

    ''' <summary>The grid: an inner ASP.NET GridView renders the table, pages, edits and deletes, under the
    ''' title; a client PerformCallback(argument) posts back to this control and raises CustomCallback.</summary>
    <ParseChildren(True), PersistChildren(False)>
    Public Class ASPxGridView
        Inherits WebControl
        Implements INamingContainer, IPostBackEventHandler

        Public Event RowDeleting As EventHandler(Of ASPxDataDeletingEventArgs)
        Public Event RowUpdating As EventHandler(Of ASPxDataUpdatingEventArgs)
        Public Event CustomCallback As EventHandler(Of ASPxGridViewCustomCallbackEventArgs)
        Public Event HtmlRowCreated As EventHandler(Of ASPxGridViewTableRowEventArgs)
        Public Event HtmlRowPrepared As EventHandler(Of ASPxGridViewTableRowEventArgs)
        Public Event CustomColumnDisplayText As EventHandler(Of ASPxGridViewColumnDisplayTextEventArgs)
        Public Event CustomButtonInitialize As EventHandler(Of ASPxGridViewCustomButtonEventArgs)
        Public Event SelectionChanged As EventHandler
        Public Event DataBound As EventHandler

        Private WithEvents grid As New GridView With {.ID = "grid", .AllowPaging = True, .PageSize = 10, .AutoGenerateColumns = False}
        Private _text As ASPxGridViewText
        ''' <summary>The rows of this request's DataBind (all pages), for totals and export.</summary>
        Friend BoundItems As IList

        Public Sub New()
            MyBase.New(HtmlTextWriterTag.Div)
            Controls.Add(grid)
            Columns = New GridViewColumnCollection(grid.Columns)
        End Sub

        Public Property DataSource As Object
        Public Property DataMember As String = ""

        <PersistenceMode(PersistenceMode.InnerProperty), MergableProperty(False)>
        Public ReadOnly Property Columns As GridViewColumnCollection

        ''' <summary>The key column; row deleting and updating get its value in e.Keys.</summary>
        Public Property KeyFieldName As String
            Get
                Return If(grid.DataKeyNames.Length > 0, grid.DataKeyNames(0), "")
            End Get
            Set(value As String)
                ' DevExpress accepts several key fields separated by semicolons. This stub stores
                ' the whole string as one DataKeyNames entry, so a compound key would name a field
                ' that does not exist.
                grid.DataKeyNames = If(String.IsNullOrEmpty(value), New String() {}, New String() {value})
            End Set
        End Property

        ''' <summary>The name of the page script object whose PerformCallback(argument) posts a callback.</summary>
        Public Property ClientInstanceName As String = ""

        Public ReadOnly Property Settings As New ASPxGridViewSettings
        Public ReadOnly Property SettingsText As ASPxGridViewText
            Get
                If _text Is Nothing Then _text = New ASPxGridViewText(ViewState)
                Return _text
            End Get
        End Property
        Public ReadOnly Property Styles As New GridViewStyles
        <PersistenceMode(PersistenceMode.InnerProperty)>
        Public ReadOnly Property TotalSummary As New ASPxSummaryItemCollection
        Public ReadOnly Property Selection As ASPxGridViewSelection
            Get
                Return New ASPxGridViewSelection(grid)
            End Get
        End Property

        ''' <summary>The named field of the selected row of this request's bound rows; empty when no row
        ''' is selected.</summary>
        Public Function GetSelectedFieldValues(fieldName As String) As List(Of Object)
            Dim values As New List(Of Object)
            ' DevExpress returns the field for every selected row on any page. This stub gives at
            ' most one value, taken from the GridView's single SelectedIndex on the current page.
            Dim index = grid.PageIndex * grid.PageSize + grid.SelectedIndex
            If grid.SelectedIndex < 0 OrElse BoundItems Is Nothing OrElse index >= BoundItems.Count Then Return values
            values.Add(StandIn.Rows.Value(BoundItems(index), fieldName))
            Return values
        End Function

        ' The grid renders once, at Render: there is nothing to hold back between these two calls.
        Public Sub BeginUpdate()
        End Sub
        Public Sub EndUpdate()
        End Sub

        Public Sub CancelEdit()
            grid.EditIndex = -1
            Rebind()
        End Sub

        ''' <summary>Page index and column visibility, as text a later LoadClientLayout restores.</summary>
        Public Function SaveClientLayout() As String
            ' This layout string keeps only the page index and column visibility. DevExpress's
            ' layout also holds sorting, grouping and column order, and the two formats cannot be
            ' swapped.
            Return grid.PageIndex & "|" & String.Join(",", grid.Columns.Cast(Of DataControlField)().Select(Function(c) If(c.Visible, "1", "0")))
        End Function

        Public Sub LoadClientLayout(layoutData As String)
            If String.IsNullOrEmpty(layoutData) Then Return
            Dim parts = layoutData.Split("|"c)
            Dim page As Integer
            If Integer.TryParse(parts(0), page) Then grid.PageIndex = page
            If parts.Length > 1 AndAlso parts(1) <> "" Then
                Dim flags = parts(1).Split(","c)
                For i = 0 To Math.Min(flags.Length, grid.Columns.Count) - 1
                    grid.Columns(i).Visible = flags(i) = "1"
                Next
            End If
        End Sub

        Public Overrides Sub DataBind()
            OnDataBinding(EventArgs.Empty)
            ' Columns are generated from the data only when the page declares none.
            If grid.Columns.Count = 0 Then
                For Each f In StandIn.Rows.Fields(DataSource, DataMember)
                    grid.Columns.Add(New GridViewDataTextColumn With {.FieldName = f, .Caption = f})
                Next
            End If
            BoundItems = StandIn.Rows.Items(DataSource, DataMember)
            For Each s In TotalSummary
                s.Compute(BoundItems)
            Next
            grid.ShowFooter = TotalSummary.Count > 0
            ' A source that is no table nor collection (a page clears a grid with "") pages as its items.
            grid.DataSource = If(TypeOf DataSource Is ICollection OrElse TypeOf DataSource Is IListSource OrElse DataSource Is Nothing, DataSource, BoundItems)
            grid.DataMember = DataMember
            grid.DataBind()
            RaiseEvent DataBound(Me, EventArgs.Empty)
        End Sub

        Private Sub Rebind()
            If DataSource IsNot Nothing Then DataBind()
        End Sub

        Friend Function DisplayText(column As GridViewDataColumn, value As Object, text As String) As String
            Dim e As New ASPxGridViewColumnDisplayTextEventArgs(column, value, text)
            RaiseEvent CustomColumnDisplayText(Me, e)
            Return e.DisplayText
        End Function

        Friend Sub OnCustomButtonInitialize(e As ASPxGridViewCustomButtonEventArgs)
            RaiseEvent CustomButtonInitialize(Me, e)
        End Sub

        Private Shared Function RowTypeOf(row As GridViewRow) As GridViewRowType
            Select Case row.RowType
                Case DataControlRowType.DataRow : Return GridViewRowType.Data
                Case DataControlRowType.Header : Return GridViewRowType.Header
                Case DataControlRowType.Footer : Return GridViewRowType.Footer
                Case DataControlRowType.EmptyDataRow : Return GridViewRowType.EmptyDataRow
                Case Else : Return GridViewRowType.Pager
            End Select
        End Function

        Private Sub grid_RowCreated(sender As Object, e As GridViewRowEventArgs) Handles grid.RowCreated
            RaiseEvent HtmlRowCreated(Me, New ASPxGridViewTableRowEventArgs(e.Row, RowTypeOf(e.Row)))
        End Sub

        Private Sub grid_RowDataBound(sender As Object, e As GridViewRowEventArgs) Handles grid.RowDataBound
            If e.Row.RowType = DataControlRowType.Footer Then
                For Each cell In e.Row.Cells.OfType(Of DataControlFieldCell)()
                    Dim field = TryCast(cell.ContainingField, BoundField)
                    If field Is Nothing Then Continue For
                    cell.Text = HttpUtility.HtmlEncode(String.Join(" ", TotalSummary.Where(Function(s) s.Column = field.DataField).Select(Function(s) s.Text)))
                Next
            End If
            RaiseEvent HtmlRowPrepared(Me, New ASPxGridViewTableRowEventArgs(e.Row, RowTypeOf(e.Row)))
        End Sub

        Private Sub grid_RowDeleting(sender As Object, e As GridViewDeleteEventArgs) Handles grid.RowDeleting
            Dim args As New ASPxDataDeletingEventArgs(Copy(e.Keys))
            RaiseEvent RowDeleting(Me, args)
            e.Cancel = args.Cancel
            ' The grid shows its data source as the page has left it (a page that removes the row itself cancels).
            Rebind()
        End Sub

        Private Sub grid_RowUpdating(sender As Object, e As GridViewUpdateEventArgs) Handles grid.RowUpdating
            ' New values are what the user typed, also when the page has rebound the grid since the post.
            Dim newValues = Copy(e.NewValues)
            If e.RowIndex < grid.Rows.Count Then
                For Each cell In grid.Rows(e.RowIndex).Cells.OfType(Of DataControlFieldCell)()
                    Dim field = TryCast(cell.ContainingField, BoundField)
                    Dim box = cell.Controls.OfType(Of TextBox)().FirstOrDefault()
                    If field IsNot Nothing AndAlso box IsNot Nothing AndAlso Page.Request.Form(box.UniqueID) IsNot Nothing Then newValues(field.DataField) = Page.Request.Form(box.UniqueID)
                Next
            End If
            ' DevExpress's updating arguments also carry OldValues; this stub passes only the keys
            ' and the new values.
            Dim args As New ASPxDataUpdatingEventArgs(Copy(e.Keys), newValues)
            RaiseEvent RowUpdating(Me, args)
            e.Cancel = args.Cancel
        End Sub

        Private Shared Function Copy(d As IOrderedDictionary) As OrderedDictionary
            Dim o As New OrderedDictionary
            If d IsNot Nothing Then
                For Each k As DictionaryEntry In d
                    o.Add(k.Key, k.Value)
                Next
            End If
            Return o
        End Function

        ' Editing, paging and cancelling are the grid's own work, not the page's.
        Private Sub grid_RowEditing(sender As Object, e As GridViewEditEventArgs) Handles grid.RowEditing
            grid.EditIndex = e.NewEditIndex
            Rebind()
        End Sub

        Private Sub grid_RowCancelingEdit(sender As Object, e As GridViewCancelEditEventArgs) Handles grid.RowCancelingEdit
            CancelEdit()
        End Sub

        Private Sub grid_PageIndexChanging(sender As Object, e As GridViewPageEventArgs) Handles grid.PageIndexChanging
            grid.PageIndex = e.NewPageIndex
            Rebind()
        End Sub

        Private Sub grid_SelectedIndexChanged(sender As Object, e As EventArgs) Handles grid.SelectedIndexChanged
            RaiseEvent SelectionChanged(Me, e)
        End Sub

        ''' <summary>A client PerformCallback(argument).</summary>
        Public Sub RaisePostBackEvent(eventArgument As String) Implements IPostBackEventHandler.RaisePostBackEvent
            RaiseEvent CustomCallback(Me, New ASPxGridViewCustomCallbackEventArgs(If(eventArgument, "")))
        End Sub

        Protected Overrides Sub OnPreRender(e As EventArgs)
            MyBase.OnPreRender(e)
            Page.ClientScript.GetPostBackEventReference(Me, "")
            Dim name = If(ClientInstanceName <> "", ClientInstanceName, ClientID)
            Page.ClientScript.RegisterStartupScript(GetType(ASPxGridView), UniqueID,
                "window['" & name & "']={PerformCallback:function(a){__doPostBack('" & UniqueID & "',a==null?'':String(a));}};", True)
        End Sub

        Protected Overrides Sub RenderContents(writer As HtmlTextWriter)
            ' DevExpress shows the title only when Settings.ShowTitlePanel is true; this stub
            ' shows it whenever Title is not empty.
            If SettingsText.Title <> "" Then
                Styles.TitlePanel.AddAttributesToRender(writer)
                If Styles.TitlePanel.HorizontalAlign <> HorizontalAlign.NotSet Then writer.AddStyleAttribute(HtmlTextWriterStyle.TextAlign, Styles.TitlePanel.HorizontalAlign.ToString().ToLowerInvariant())
                writer.RenderBeginTag(HtmlTextWriterTag.Div)
                writer.Write(SettingsText.Title)
                writer.RenderEndTag()
            End If
            ' DevExpress uses VerticalScrollableHeight only when the vertical scroll bar is
            ' switched on in Settings. This stub scrolls whenever the height is above zero.
            If Settings.VerticalScrollableHeight > 0 Then
                writer.AddStyleAttribute(HtmlTextWriterStyle.Height, Settings.VerticalScrollableHeight & "px")
                writer.AddStyleAttribute(HtmlTextWriterStyle.OverflowY, "auto")
                writer.RenderBeginTag(HtmlTextWriterTag.Div)
            End If
            grid.RenderControl(writer)
            If Settings.VerticalScrollableHeight > 0 Then writer.RenderEndTag()
        End Sub

        ''' <summary>The grid as an export table: its title, visible bound columns, all bound rows and totals.</summary>
        Friend Function ToExportTable(exporter As Export.ASPxGridViewExporter) As StandIn.ExportTable
            Dim t As New StandIn.ExportTable
            Dim brick = Function(rowType As GridViewRowType, align As HorzAlignment) As HorzAlignment
                            Dim e As New Export.ASPxGridViewExportRenderingEventArgs(rowType)
                            e.BrickStyle.HorzAlignment = align
                            exporter.OnRenderBrick(e)
                            Return e.BrickStyle.HorzAlignment
                        End Function
            Dim title = SettingsText.Title
            If title <> "" Then
                t.Title.Add(title)
                t.TitleAlign = brick(GridViewRowType.Title, If(Styles.TitlePanel.HorizontalAlign = HorizontalAlign.Center, HorzAlignment.Center,
                                     If(Styles.TitlePanel.HorizontalAlign = HorizontalAlign.Right, HorzAlignment.Far, HorzAlignment.Near)))
            End If
            Dim items = If(BoundItems, New ArrayList)
            Dim cols = grid.Columns.OfType(Of BoundField)().Where(Function(c) c.Visible).ToList()
            Dim fields = cols.Select(Function(c) c.DataField).ToList()
            Dim captions = cols.Select(Function(c) If(c.HeaderText <> "", c.HeaderText, c.DataField)).ToList()
            t.Header.Add(captions.Select(Function(c) New StandIn.Cell(c, brick(GridViewRowType.Header, HorzAlignment.Default), True)).ToArray())
            For Each item In items
                Dim cells As New List(Of StandIn.Cell)
                For i = 0 To fields.Count - 1
                    Dim v = StandIn.Rows.Value(item, fields(i))
                    Dim dc = TryCast(cols(i), GridViewDataColumn)
                    Dim shown As Object = v
                    If dc IsNot Nothing Then
                        Dim text = DisplayText(dc, v, StandIn.Rows.Text(v, dc.DataFormatString))
                        If text <> StandIn.Rows.Text(v) Then shown = text
                    End If
                    cells.Add(New StandIn.Cell(shown, brick(GridViewRowType.Data, HorzAlignment.Default)))
                Next
                t.Body.Add(cells.ToArray())
            Next
            If TotalSummary.Count > 0 Then
                t.Footer.Add(fields.Select(Function(f) New StandIn.Cell(String.Join(" ", TotalSummary.Where(Function(s) s.Column = f).Select(Function(s) s.Text)),
                                                                          brick(GridViewRowType.Footer, HorzAlignment.Far), True)).ToArray())
            End If
            Return t
        End Function
    End Class
End Namespace

Namespace DevExpress.Web.ASPxGridView.Export
    Public Class ASPxGridViewExportRenderingEventArgs
        Inherits EventArgs
        Public Sub New(rowType As GridViewRowType)
            Me.RowType = rowType
        End Sub
        Public ReadOnly Property RowType As GridViewRowType
        Public ReadOnly Property BrickStyle As New BrickStyle
    End Class

    ''' <summary>Writes the grid named by GridViewID to the response as a PDF, XLS or RTF file.</summary>
    Public Class ASPxGridViewExporter
        Inherits Control
        Public Property GridViewID As String = ""
        Public Property Landscape As Boolean
        Public Property LeftMargin As Integer = 100
        Public Property RightMargin As Integer = 100
        Public Event RenderBrick As EventHandler(Of ASPxGridViewExportRenderingEventArgs)

        Friend Sub OnRenderBrick(e As ASPxGridViewExportRenderingEventArgs)
            RaiseEvent RenderBrick(Me, e)
        End Sub

        Private Function Table() As StandIn.ExportTable
            Dim grid = TryCast(NamingContainer.FindControl(GridViewID), ASPxGridView)
            If grid Is Nothing Then Throw New InvalidOperationException("ASPxGridViewExporter '" & ID & "': no grid with ID '" & GridViewID & "'.")
            Dim t = grid.ToExportTable(Me)
            t.Landscape = Landscape
            t.LeftMargin = LeftMargin
            t.RightMargin = RightMargin
            Return t
        End Function

        Private Sub Send(write As Action(Of StandIn.ExportTable, IO.Stream), ext As String, contentType As String, fileName As String, saveAsFile As Boolean)
            Using ms As New IO.MemoryStream
                write(Table(), ms)
                StandIn.ExportTable.Send(ms.ToArray(), contentType, If(fileName, GridViewID) & "." & ext, saveAsFile)
            End Using
        End Sub

        Public Sub WritePdfToResponse(fileName As String, saveAsFile As Boolean)
            Send(Sub(t, s) t.WritePdf(s), "pdf", "application/pdf", fileName, saveAsFile)
        End Sub

        Public Sub WriteXlsToResponse(fileName As String, saveAsFile As Boolean)
            Send(Sub(t, s) t.WriteXls(s), "xls", "application/vnd.ms-excel", fileName, saveAsFile)
        End Sub

        Public Sub WriteRtfToResponse(fileName As String, saveAsFile As Boolean)
            Send(Sub(t, s) t.WriteRtf(s), "rtf", "application/rtf", fileName, saveAsFile)
        End Sub
    End Class
End Namespace
