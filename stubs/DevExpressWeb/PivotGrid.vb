' Stand-in for DevExpress.Web.ASPxPivotGrid (ASPxPivotGrid, PivotGridField), DevExpress.XtraPivotGrid
' (PivotArea) and DevExpress.XtraPivotGrid.Web.ASPxPivotGridExporter, as the PharmaNet report pages
' call them: a cross-tab of the bound rows by the row and column fields, summing each data field,
' with row, column and grand totals, rendered as an HTML table and exported to files.
' Written from the pages' calls; not the vendor's code.
Imports DevExpress.Utils
Imports DevExpress.XtraPivotGrid

Namespace DevExpress.XtraPivotGrid
    ''' <summary>
    ''' Imitates the DevExpress pivot grid only as a flat cross-tab. Several row or column fields
    ''' are joined into one text label per combination. Only sums, row and column totals and grand
    ''' totals are computed. DevExpress nests field values into separate header levels and adds
    ''' totals for each outer field value by default.
    ''' </summary>
    Public Enum PivotArea
        RowArea
        ColumnArea
        FilterArea
        DataArea
    End Enum
End Namespace

Namespace DevExpress.Web.ASPxPivotGrid
    Public Class PivotGridField
        Public Property ID As String = ""
        Public Property FieldName As String = ""
        Public Property Caption As String = ""
        Public Property Area As PivotArea = PivotArea.FilterArea
        Public Property AreaIndex As Integer
        Public Property Visible As Boolean = True
        Friend ReadOnly Property Title As String
            Get
                Return If(Caption <> "", Caption, FieldName)
            End Get
        End Property
    End Class

    <ParseChildren(True), PersistChildren(False)>
    Public Class ASPxPivotGrid
        Inherits WebControl
        Private items As IList = New ArrayList

        Public Sub New()
            MyBase.New(HtmlTextWriterTag.Div)
        End Sub

        Public Property DataSource As Object
        Public Property DataMember As String = ""
        <PersistenceMode(PersistenceMode.InnerProperty)>
        Public ReadOnly Property Fields As New List(Of PivotGridField)

        Public Overrides Sub DataBind()
            OnDataBinding(EventArgs.Empty)
            items = StandIn.Rows.Items(DataSource, DataMember)
        End Sub

        ''' <summary>Each field's area, position and visibility, as text a later LoadLayout restores.</summary>
        Public Function SaveLayout() As String
            Return String.Join(";", Fields.Select(Function(f) f.FieldName & ":" & CInt(f.Area) & ":" & f.AreaIndex & ":" & If(f.Visible, 1, 0)))
        End Function

        ''' <summary>
        ''' Only area, index and visibility are restored, matched by FieldName, and fields not named
        ''' in the text keep their current settings. The text format belongs to this stub and is not
        ''' DevExpress's serialized layout, which stores far more.
        ''' </summary>
        Public Sub LoadLayout(layoutData As String)
            If String.IsNullOrEmpty(layoutData) Then Return
            For Each part In layoutData.Split(";"c)
                Dim p = part.Split(":"c)
                If p.Length < 4 Then Continue For
                For Each f In Fields.Where(Function(x) x.FieldName = p(0))
                    f.Area = CType(CInt(p(1)), PivotArea)
                    f.AreaIndex = CInt(p(2))
                    f.Visible = p(3) = "1"
                Next
            Next
        End Sub

        Friend Function InArea(area As PivotArea) As List(Of PivotGridField)
            Return Fields.Where(Function(f) f.Visible AndAlso f.Area = area).OrderBy(Function(f) f.AreaIndex).ToList()
        End Function

        ''' <summary>The cross-tab as header rows, body rows (with row totals) and a grand-total row.</summary>
        Friend Function CrossTab(Optional rowHeaders As Boolean = True, Optional dataHeaders As Boolean = True) As StandIn.ExportTable
            Dim rowF = InArea(PivotArea.RowArea), colF = InArea(PivotArea.ColumnArea), dataF = InArea(PivotArea.DataArea)
            Dim key = Function(item As Object, fs As List(Of PivotGridField)) String.Join(" | ", fs.Select(Function(f) StandIn.Rows.Text(StandIn.Rows.Value(item, f.FieldName))))
            ' Keys sort by their joined text in the current culture, so numbers and dates order as
            ' text ("10" before "9"). DevExpress orders field values by the values themselves.
            Dim rowKeys = items.Cast(Of Object)().Select(Function(i) key(i, rowF)).Distinct().OrderBy(Function(k) k, StringComparer.CurrentCulture).ToList()
            Dim colKeys = items.Cast(Of Object)().Select(Function(i) key(i, colF)).Distinct().OrderBy(Function(k) k, StringComparer.CurrentCulture).ToList()
            Dim sums As New Dictionary(Of String, Decimal)
            Dim add = Sub(k As String, v As Decimal)
                          Dim s As Decimal
                          sums.TryGetValue(k, s)
                          sums(k) = s + v
                      End Sub
            For Each item In items
                Dim r = key(item, rowF), c = key(item, colF)
                For d = 0 To dataF.Count - 1
                    Dim v = StandIn.Rows.Value(item, dataF(d).FieldName)
                    If v Is Nothing OrElse TypeOf v Is DBNull OrElse Not IsNumeric(v) Then Continue For
                    Dim n = Convert.ToDecimal(v)
                    add(r & vbTab & c & vbTab & d, n)
                    add(r & vbTab & "*" & vbTab & d, n)
                    add("*" & vbTab & c & vbTab & d, n)
                    add("*" & vbTab & "*" & vbTab & d, n)
                Next
            Next
            Dim cellOf = Function(r As String, c As String, d As Integer) As StandIn.Cell
                             Dim s As Decimal
                             Return New StandIn.Cell(If(sums.TryGetValue(r & vbTab & c & vbTab & d, s), CObj(Decimal.Parse(s.ToString("G29"))), Nothing), HorzAlignment.Far)
                         End Function
            Dim t As New StandIn.ExportTable
            Dim nd = Math.Max(1, dataF.Count)
            Dim showCols = colF.Count > 0
            Dim head As New List(Of StandIn.Cell)
            For Each f In rowF
                head.Add(New StandIn.Cell(If(rowHeaders, f.Title, ""), , True))
            Next
            If showCols Then
                For Each c In colKeys
                    For d = 0 To nd - 1
                        head.Add(New StandIn.Cell(If(d = 0, c, ""), HorzAlignment.Center, True))
                    Next
                Next
            End If
            For d = 0 To nd - 1
                head.Add(New StandIn.Cell(If(d = 0 AndAlso showCols, "Grand Total", If(dataF.Count > d AndAlso Not showCols, dataF(d).Title, "")), HorzAlignment.Center, True))
            Next
            t.Header.Add(head.ToArray())
            If showCols AndAlso dataF.Count > 1 AndAlso dataHeaders Then
                Dim sub2 As New List(Of StandIn.Cell)(rowF.Select(Function(f) New StandIn.Cell("")))
                For i = 0 To colKeys.Count
                    sub2.AddRange(dataF.Select(Function(f) New StandIn.Cell(f.Title, HorzAlignment.Center, True)))
                Next
                t.Header.Add(sub2.ToArray())
            End If
            Dim line = Function(r As String, labels As IEnumerable(Of String), bold As Boolean) As StandIn.Cell()
                           Dim cells As New List(Of StandIn.Cell)(labels.Select(Function(l) New StandIn.Cell(l, , bold)))
                           If showCols Then
                               For Each c In colKeys
                                   For d = 0 To nd - 1
                                       cells.Add(cellOf(r, c, d))
                                   Next
                               Next
                           End If
                           For d = 0 To nd - 1
                               cells.Add(cellOf(r, "*", d))
                           Next
                           If bold Then cells.ForEach(Sub(x) x.Bold = True)
                           Return cells.ToArray()
                       End Function
            For Each r In rowKeys
                t.Body.Add(line(r, If(rowF.Count > 0, r.Split(New String() {" | "}, StringSplitOptions.None), New String() {}), False))
            Next
            If rowF.Count > 0 Then t.Footer.Add(line("*", New String() {"Grand Total"}.Concat(Enumerable.Repeat("", rowF.Count - 1)), True))
            Return t
        End Function

        ''' <summary>
        ''' This writes only a static HTML table, with no field header areas, filter area, sorting
        ''' or expanding. The DevExpress grid shows and offers these by default.
        ''' </summary>
        Protected Overrides Sub RenderContents(writer As HtmlTextWriter)
            Dim t = CrossTab()
            writer.AddAttribute(HtmlTextWriterAttribute.Border, "1")
            writer.AddAttribute(HtmlTextWriterAttribute.Cellspacing, "0")
            writer.AddAttribute(HtmlTextWriterAttribute.Cellpadding, "3")
            writer.AddStyleAttribute("border-collapse", "collapse")
            writer.RenderBeginTag(HtmlTextWriterTag.Table)
            For Each r In t.Header.Concat(t.Body).Concat(t.Footer)
                writer.RenderBeginTag(HtmlTextWriterTag.Tr)
                For Each c In r
                    writer.AddStyleAttribute(HtmlTextWriterStyle.TextAlign, If(c.EffectiveAlign = HorzAlignment.Far, "right", If(c.EffectiveAlign = HorzAlignment.Center, "center", "left")))
                    writer.AddStyleAttribute(HtmlTextWriterStyle.WhiteSpace, "nowrap")
                    writer.RenderBeginTag(If(c.Bold, HtmlTextWriterTag.Th, HtmlTextWriterTag.Td))
                    writer.WriteEncodedText(c.Text)
                    writer.RenderEndTag()
                Next
                writer.RenderEndTag()
            Next
            writer.RenderEndTag()
        End Sub
    End Class
End Namespace

Namespace DevExpress.XtraPivotGrid.Web
    Public Class PivotGridOptionsPrint
        Public Property PrintHeadersOnEveryPage As Boolean = True
        Public Property PrintFilterHeaders As DefaultBoolean = DefaultBoolean.Default
        Public Property PrintColumnHeaders As DefaultBoolean = DefaultBoolean.Default
        Public Property PrintRowHeaders As DefaultBoolean = DefaultBoolean.Default
        Public Property PrintDataHeaders As DefaultBoolean = DefaultBoolean.Default
    End Class

    ''' <summary>Writes the pivot grid named by ASPxPivotGridID to a stream in the asked format.</summary>
    Public Class ASPxPivotGridExporter
        Inherits Control
        Public Property ASPxPivotGridID As String = ""
        Public ReadOnly Property OptionsPrint As New PivotGridOptionsPrint

        Private Function Table() As StandIn.ExportTable
            Dim grid = TryCast(NamingContainer.FindControl(ASPxPivotGridID), DevExpress.Web.ASPxPivotGrid.ASPxPivotGrid)
            If grid Is Nothing Then Throw New InvalidOperationException("ASPxPivotGridExporter '" & ID & "': no pivot grid with ID '" & ASPxPivotGridID & "'.")
            Dim o = OptionsPrint
            Dim t = grid.CrossTab(o.PrintRowHeaders <> DefaultBoolean.False, o.PrintDataHeaders <> DefaultBoolean.False)
            If o.PrintColumnHeaders = DefaultBoolean.True Then
                Dim cols = grid.InArea(PivotArea.ColumnArea)
                If cols.Count > 0 Then t.Title.Add("Columns: " & String.Join(", ", cols.Select(Function(f) f.Title)))
            End If
            If o.PrintFilterHeaders = DefaultBoolean.True Then
                Dim filters = grid.InArea(PivotArea.FilterArea)
                If filters.Count > 0 Then t.Title.Add("Filters: " & String.Join(", ", filters.Select(Function(f) f.Title)))
            End If
            t.RepeatHeader = o.PrintHeadersOnEveryPage
            Return t
        End Function

        Public Sub ExportToPdf(stream As IO.Stream)
            Table().WritePdf(stream)
        End Sub
        Public Sub ExportToXls(stream As IO.Stream)
            Table().WriteXls(stream)
        End Sub
        Public Sub ExportToRtf(stream As IO.Stream)
            Table().WriteRtf(stream)
        End Sub
        Public Sub ExportToText(stream As IO.Stream)
            Table().WriteText(stream)
        End Sub
        ' compressed: the HTML is written compact either way.
        Public Sub ExportToHtml(stream As IO.Stream, htmlCharSet As String, title As String, compressed As Boolean)
            Table().WriteHtml(stream, htmlCharSet, title)
        End Sub
        Public Sub ExportToMht(stream As IO.Stream, htmlCharSet As String, title As String, compressed As Boolean)
            Table().WriteMht(stream, htmlCharSet, title)
        End Sub
    End Class
End Namespace
