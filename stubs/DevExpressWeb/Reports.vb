' Stand-in for DevExpress.XtraReports.UI (the report object model the report classes of 013 and 021
' build: XtraReport, bands, XRLabel, XRTable rows and cells, XRPageInfo, XRSubreport, data bindings,
' summaries, margins, paper kind, BeforePrint) and DevExpress.XtraReports.Web (ReportViewer,
' ReportToolbar). A report renders as one HTML page: its bands in order, the detail band once per
' bound row, controls at their designed places. Written from the callers; not the vendor's code.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Drawing.Printing
Imports System.Globalization
Imports DevExpress.XtraPrinting

Namespace DevExpress.XtraReports.UI
    ''' <summary>
    ''' Imitates the DevExpress report model by writing a whole report as one unpaginated HTML
    ''' block, with controls placed absolutely inside each band. Unlike the vendor's reports, it
    ''' never splits into pages, so PageHeight, PaperKind and RepeatEveryPage have no effect and
    ''' page info always shows page 1.
    ''' </summary>
    Public Enum SummaryFunc
        Sum
    End Enum

    Public Enum SummaryRunning
        None
        Group
    End Enum

    ''' <summary>A total of a control's bound column over the rows of the report part holding it.</summary>
    Public Class XRSummary
        Public Property Func As SummaryFunc = SummaryFunc.Sum
        Public Property Running As SummaryRunning = SummaryRunning.None
        Public Property FormatString As String = ""
        Friend Result As Object
        Public Function GetResult() As Object
            Return Result
        End Function
    End Class

    Public Class XRBinding
        Public Sub New(propertyName As String, dataSource As Object, dataMember As String)
            Me.New(propertyName, dataSource, dataMember, "")
        End Sub
        ''' <summary>
        ''' The dataSource argument is not kept: every binding reads from the current row of the
        ''' report part that renders it. A DevExpress binding keeps its own data source.
        ''' </summary>
        Public Sub New(propertyName As String, dataSource As Object, dataMember As String, formatString As String)
            Me.PropertyName = propertyName
            Me.DataMember = dataMember
            Me.FormatString = formatString
        End Sub
        Public ReadOnly Property PropertyName As String
        Public ReadOnly Property DataMember As String
        Public ReadOnly Property FormatString As String
    End Class

    Public Class XRBindingCollection
        Inherits List(Of XRBinding)
        Public Overloads Sub Add(propertyName As String, dataSource As Object, dataMember As String)
            Add(New XRBinding(propertyName, dataSource, dataMember))
        End Sub
        Friend Function ForProperty(propertyName As String) As XRBinding
            Return Me.LastOrDefault(Function(b) b.PropertyName = propertyName)
        End Function
    End Class

    ''' <summary>Which of its parent's (or its style's) looks a control takes; kept as designed.</summary>
    Public Class StyleUsage
        Public Property UseBackColor As Boolean = True
        Public Property UseBorderColor As Boolean = True
        Public Property UseBorders As Boolean = True
        Public Property UseFont As Boolean = True
        Public Property UseForeColor As Boolean = True
        Public Property UseTextAlignment As Boolean = True
    End Class

    ''' <summary>What a control renders against: the current row, and all rows of its report part.</summary>
    Friend Class RenderContext
        Public Item As Object
        Public Items As IList = New ArrayList
    End Class

    Public Class XRControl
        Inherits Component
        Public Property Name As String = ""
        Public Property Text As String = ""
        Public Property Location As Point
        Public Property Size As Size
        Public Property BackColor As Color = Color.Empty
        Public Property BorderColor As Color = Color.Empty
        Public Property Borders As BorderSide = BorderSide.None
        Public Property Font As Font
        Public Property ForeColor As Color = Color.Empty
        Public Property Padding As PaddingInfo
        Public Property TextAlignment As TextAlignment = TextAlignment.TopLeft
        Public Property Visible As Boolean = True
        ''' <summary>
        ''' StyleName, ParentStyleUsing and StylePriority are only stored, and no style sheet or
        ''' parent font or colour is applied; only a band's border colour passes down. DevExpress
        ''' resolves a control's look through these settings and its parent.
        ''' </summary>
        Public Property StyleName As String = ""
        Public ReadOnly Property ParentStyleUsing As New StyleUsage
        Public ReadOnly Property StylePriority As New StyleUsage
        Public ReadOnly Property DataBindings As New XRBindingCollection
        Public Event BeforePrint As PrintEventHandler

        ''' <summary>
        ''' Setting Cancel on these event arguments has no effect here. In DevExpress, cancelling
        ''' BeforePrint stops the control from printing.
        ''' </summary>
        Protected Friend Sub OnBeforePrint()
            RaiseEvent BeforePrint(Me, New PrintEventArgs())
        End Sub

        ''' <summary>The control's look as CSS: colours, font, borders (in borderColor unless its own), padding.</summary>
        Friend Function Css(borderColor As Color) As String
            Dim s As New System.Text.StringBuilder
            If Not BackColor.IsEmpty Then s.Append("background:" & ColorTranslator.ToHtml(BackColor) & ";")
            If Not ForeColor.IsEmpty Then s.Append("color:" & ColorTranslator.ToHtml(ForeColor) & ";")
            If Font IsNot Nothing Then
                s.Append("font-family:'" & If(Font.OriginalFontName, Font.Name) & "';font-size:" & Font.SizeInPoints.ToString("0.##", CultureInfo.InvariantCulture) & "pt;")
                s.Append("font-weight:" & If(Font.Bold, "bold", "normal") & ";font-style:" & If(Font.Italic, "italic", "normal") & ";")
                If Font.Underline Then s.Append("text-decoration:underline;")
            End If
            Dim bc = ColorTranslator.ToHtml(If(BorderColor.IsEmpty, If(borderColor.IsEmpty, Color.Black, borderColor), BorderColor))
            For Each side In {BorderSide.Left, BorderSide.Top, BorderSide.Right, BorderSide.Bottom}
                If (Borders And side) <> 0 Then s.Append("border-" & side.ToString().ToLowerInvariant() & ":1px solid " & bc & ";")
            Next
            s.AppendFormat("padding:{0}px {1}px {2}px {3}px;", Padding.Top, Padding.Right, Padding.Bottom, Padding.Left)
            Return s.ToString()
        End Function

        Friend Function Box() As String
            Return String.Format("position:absolute;left:{0}px;top:{1}px;width:{2}px;height:{3}px;box-sizing:border-box;overflow:hidden;", Location.X, Location.Y, Size.Width, Size.Height)
        End Function

        Friend Function Horizontal() As String
            Dim n = TextAlignment.ToString()
            Return If(n.EndsWith("Right"), "right", If(n.EndsWith("Center"), "center", "left"))
        End Function

        ''' <summary>
        ''' Bottom alignments fall to middle here, while DevExpress aligns them to the bottom.
        ''' </summary>
        Friend Function Vertical() As String
            Return If(TextAlignment.ToString().StartsWith("Top"), "top", "middle")
        End Function

        Friend Overridable Sub Render(w As HtmlTextWriter, ctx As RenderContext, borderColor As Color)
        End Sub
    End Class

    Public Class XRLabel
        Inherits XRControl
        Public Property Multiline As Boolean
        Public Property Summary As New XRSummary

        ''' <summary>The text to print: a running summary, else the bound value, else Text; BeforePrint runs first.</summary>
        Friend Overridable Function PrintText(ctx As RenderContext) As String
            Dim b = DataBindings.ForProperty("Text")
            Dim summed = b IsNot Nothing AndAlso Summary.Running <> SummaryRunning.None
            Dim text = Me.Text
            ' A Group running sum here covers every row of the report part, since this stub has no
            ' grouping. DevExpress restarts a Group summary for each group.
            If summed Then
                Summary.Result = ctx.Items.Cast(Of Object)().Select(Function(i) StandIn.Rows.Value(i, b.DataMember)).
                    Where(Function(v) v IsNot Nothing AndAlso Not TypeOf v Is DBNull AndAlso IsNumeric(v)).Sum(Function(v) Convert.ToDouble(v))
            ElseIf b IsNot Nothing Then
                text = StandIn.Rows.Text(StandIn.Rows.Value(ctx.Item, b.DataMember), b.FormatString)
            End If
            OnBeforePrint()
            If summed Then text = StandIn.Rows.Text(Summary.Result, If(Summary.FormatString = "", Nothing, Summary.FormatString))
            Return text
        End Function

        Friend Overrides Sub Render(w As HtmlTextWriter, ctx As RenderContext, borderColor As Color)
            If Not Visible Then Return
            Dim text = PrintText(ctx)
            Dim justify = Horizontal().Replace("left", "flex-start").Replace("right", "flex-end")
            Dim align = If(Vertical() = "top", "flex-start", "center")
            w.Write("<div style=""" & Box() & Css(borderColor) & "display:flex;justify-content:" & justify & ";align-items:" & align &
                    ";text-align:" & Horizontal() & If(Multiline, ";white-space:pre-wrap", ";white-space:nowrap") & """>")
            w.WriteEncodedText(text)
            w.Write("</div>")
        End Sub
    End Class

    Public Class XRTableCell
        Inherits XRLabel
    End Class

    Public Class XRTableRow
        Inherits XRControl
        Public ReadOnly Property Cells As New List(Of XRTableCell)
    End Class

    Public Class XRTable
        Inherits XRControl
        Implements ISupportInitialize
        Public ReadOnly Property Rows As New List(Of XRTableRow)

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        Friend Overrides Sub Render(w As HtmlTextWriter, ctx As RenderContext, borderColor As Color)
            If Not Visible Then Return
            Dim bc = If(Me.BorderColor.IsEmpty, borderColor, Me.BorderColor)
            w.Write("<table style=""" & Box().Replace("overflow:hidden;", "") & Css(borderColor) & "border-collapse:collapse;table-layout:fixed;padding:0"">")
            For Each r In Rows.Where(Function(x) x.Visible)
                w.Write("<tr style=""height:" & r.Size.Height & "px;" & r.Css(bc).Replace("padding:0px 0px 0px 0px;", "") & """>")
                For Each c In r.Cells
                    Dim shown = c.Visible
                    Dim text = If(shown, c.PrintText(ctx), "")
                    w.Write("<td style=""width:" & c.Size.Width & "px;" & If(shown, c.Css(If(r.BorderColor.IsEmpty, bc, r.BorderColor)), "") &
                            "text-align:" & c.Horizontal() & ";vertical-align:" & c.Vertical() & ";overflow:hidden;" & If(c.Multiline, "white-space:pre-wrap", "white-space:nowrap") & """>")
                    w.WriteEncodedText(text)
                    w.Write("</td>")
                Next
                w.Write("</tr>")
            Next
            w.Write("</table>")
        End Sub
    End Class

    ''' <summary>Page number and count; the report prints as one page.</summary>
    Public Class XRPageInfo
        Inherits XRLabel
        Public Property Format As String = "{0}"
        Friend Overrides Function PrintText(ctx As RenderContext) As String
            OnBeforePrint()
            Try
                Return String.Format(CultureInfo.CurrentCulture, Format, 1, 1)
            Catch ex As FormatException
                Return Format.Replace("{0 }", "1").Replace("{0}", "1").Replace("{1}", "1")
            End Try
        End Function
    End Class

    Public Class XRSubreport
        Inherits XRControl
        Public Property ReportSource As XtraReport

        ''' <summary>The source report's bands, in the flow of the band at the designed offset.</summary>
        Friend Overrides Sub Render(w As HtmlTextWriter, ctx As RenderContext, borderColor As Color)
            If Not Visible Then Return
            OnBeforePrint()
            If ReportSource Is Nothing Then Return
            w.Write("<div style=""position:relative;margin-left:" & Location.X & "px;margin-top:" & Location.Y & "px;width:" & Size.Width & "px"">")
            ReportSource.RenderPart(w, False)
            w.Write("</div>")
        End Sub
    End Class

    Public Class Band
        Inherits XRControl
        Public Property Height As Integer
        Public ReadOnly Property Controls As New List(Of XRControl)

        Friend Sub RenderBand(w As HtmlTextWriter, ctx As RenderContext)
            If Not Visible OrElse (Height = 0 AndAlso Controls.Count = 0) Then Return
            w.Write("<div style=""position:relative;min-height:" & Height & "px;" & Css(Color.Empty).Replace("padding:0px 0px 0px 0px;", "") & """>")
            For Each c In Controls
                c.Render(w, ctx, BorderColor)
            Next
            w.Write("</div>")
        End Sub
    End Class

    Public Class DetailBand
        Inherits Band
    End Class
    Public Class PageHeaderBand
        Inherits Band
    End Class
    Public Class PageFooterBand
        Inherits Band
    End Class
    Public Class ReportHeaderBand
        Inherits Band
    End Class
    Public Class ReportFooterBand
        Inherits Band
    End Class
    Public Class GroupFooterBand
        Inherits Band
        Public Property RepeatEveryPage As Boolean
    End Class
    Public Class BottomMarginBand
        Inherits Band
    End Class

    ''' <summary>A report or detail report: bands over the rows of its data source.</summary>
    Public Class XtraReportBase
        Inherits Band
        Public Property DataSource As Object
        Public Property DataMember As String = ""
        Public ReadOnly Property Bands As New List(Of Band)

        ''' <summary>Report header, (page header), the detail band per row, detail reports by level,
        ''' group and report footers, (page footer and bottom margin).</summary>
        Friend Sub RenderPart(w As HtmlTextWriter, page As Boolean)
            If Not Visible Then Return
            Dim ctx As New RenderContext
            Dim rows As IList = Nothing
            If DataSource IsNot Nothing Then
                rows = StandIn.Rows.Items(DataSource, DataMember)
                ctx.Items = rows
            End If
            ctx.Item = If(rows IsNot Nothing AndAlso rows.Count > 0, rows(0), Nothing)
            For Each b In Bands.OfType(Of ReportHeaderBand)()
                b.RenderBand(w, ctx)
            Next
            If page Then
                For Each b In Bands.OfType(Of PageHeaderBand)()
                    b.RenderBand(w, ctx)
                Next
            End If
            For Each b In Bands.OfType(Of DetailBand)()
                If rows Is Nothing Then
                    b.RenderBand(w, ctx)
                Else
                    For Each item In rows
                        ctx.Item = item
                        b.RenderBand(w, ctx)
                    Next
                End If
            Next
            ' Each detail report renders once, after all master rows, over its own data source.
            ' DevExpress prints a detail report for each master row.
            For Each d In Bands.OfType(Of DetailReportBand)().OrderBy(Function(x) x.Level)
                d.RenderPart(w, False)
            Next
            For Each b In Bands.OfType(Of GroupFooterBand)().Cast(Of Band)().Concat(Bands.OfType(Of ReportFooterBand)())
                b.RenderBand(w, ctx)
            Next
            If page Then
                For Each b In Bands.OfType(Of PageFooterBand)().Cast(Of Band)().Concat(Bands.OfType(Of BottomMarginBand)())
                    b.RenderBand(w, ctx)
                Next
            End If
        End Sub
    End Class

    Public Class DetailReportBand
        Inherits XtraReportBase
        Public Property Level As Integer
    End Class

    Public Class XtraReport
        Inherits XtraReportBase
        Implements ISupportInitialize
        Public Property Margins As New Margins(100, 100, 100, 100)
        Public Property PageWidth As Integer = 850
        Public Property PageHeight As Integer = 1100
        Public Property PaperKind As PaperKind = PaperKind.Letter
        Public Property Version As String = ""

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        ''' <summary>The whole report as one HTML page of the report's width and margins.</summary>
        Friend Sub WriteHtml(w As HtmlTextWriter)
            w.Write(String.Format("<div style=""width:{0}px;box-sizing:border-box;padding:{1}px {2}px {3}px {4}px;background:#fff;font:8.25pt Tahoma,Arial"">",
                                  PageWidth, Margins.Top, Margins.Right, Margins.Bottom, Margins.Left))
            RenderPart(w, True)
            w.Write("</div>")
        End Sub
    End Class
End Namespace

Namespace DevExpress.XtraReports.Web
    Public Class ReportViewer
        Inherits WebControl
        Public Sub New()
            MyBase.New(HtmlTextWriterTag.Div)
        End Sub
        Public Property Report As DevExpress.XtraReports.UI.XtraReport
        Protected Overrides Sub RenderContents(writer As HtmlTextWriter)
            If Report IsNot Nothing Then Report.WriteHtml(writer)
        End Sub
    End Class

    ''' <summary>The viewer's toolbar: printing the shown report.</summary>
    Public Class ReportToolbar
        Inherits WebControl
        Public Sub New()
            MyBase.New(HtmlTextWriterTag.Div)
        End Sub
        Protected Overrides Sub RenderContents(writer As HtmlTextWriter)
            ' window.print prints the whole browser page, not just the report. The DevExpress
            ' toolbar also offers page navigation and export, which this one lacks.
            writer.Write("<input type=""button"" value=""Print"" onclick=""window.print();"" />")
        End Sub
    End Class
End Namespace
