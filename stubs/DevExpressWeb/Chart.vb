' Stand-in for DevExpress.XtraCharts (Series, SeriesPoint, ChartTitle, CustomDrawSeriesPointEventArgs)
' and DevExpress.XtraCharts.Web.WebChartControl, as the PharmaNet chart pages call them: the series'
' points are drawn as grouped SVG bars with their labels, titles and a legend.
' Written from the pages' calls; not the vendor's code.
Imports System.Globalization
Imports DevExpress.XtraCharts

Namespace DevExpress.XtraCharts
    Public Class SeriesPoint
        Public Sub New(argument As Object, value As Object)
            Me.Argument = Convert.ToString(argument)
            Dim v As Double
            If value IsNot Nothing AndAlso Not TypeOf value Is DBNull Then Double.TryParse(Convert.ToString(value), NumberStyles.Float, CultureInfo.CurrentCulture, v)
            Me.Value = v
        End Sub
        Public ReadOnly Property Argument As String
        Public ReadOnly Property Value As Double
    End Class

    Public Class Series
        Public Property Name As String = ""
        Public ReadOnly Property Points As New List(Of SeriesPoint)
    End Class

    Public Class ChartTitle
        Public Property Text As String = ""
    End Class

    Public Class CustomDrawSeriesPointEventArgs
        Inherits EventArgs
        Public Sub New(series As Series, labelText As String)
            Me.Series = series
            Me.LabelText = labelText
        End Sub
        Public ReadOnly Property Series As Series
        Public Property LabelText As String
    End Class
End Namespace

Namespace DevExpress.XtraCharts.Web
    <ParseChildren(True), PersistChildren(False)>
    Public Class WebChartControl
        Inherits WebControl
        Private Shared ReadOnly Colors As String() = {"#4f81bd", "#c0504d", "#9bbb59", "#8064a2", "#4bacc6", "#f79646"}

        Public Sub New()
            MyBase.New(HtmlTextWriterTag.Div)
        End Sub

        Public Property DataSource As Object
        <PersistenceMode(PersistenceMode.InnerProperty)>
        Public ReadOnly Property Series As New List(Of Series)
        Public ReadOnly Property Titles As New List(Of ChartTitle)
        ''' <summary>Raised for each point, series by series, as it is drawn; LabelText is its label.</summary>
        Public Event CustomDrawSeriesPoint As EventHandler(Of CustomDrawSeriesPointEventArgs)

        Protected Overrides Sub RenderContents(writer As HtmlTextWriter)
            Dim inv = CultureInfo.InvariantCulture
            Dim w = If(Width.IsEmpty, 700.0, Width.Value), h = If(Height.IsEmpty, 400.0, Height.Value)
            ' labels first, in drawing order
            Dim labels As New Dictionary(Of SeriesPoint, String)
            For Each s In Series
                For Each p In s.Points
                    Dim e As New CustomDrawSeriesPointEventArgs(s, p.Value.ToString(CultureInfo.CurrentCulture))
                    RaiseEvent CustomDrawSeriesPoint(Me, e)
                    labels(p) = e.LabelText
                Next
            Next
            Dim args = Series.SelectMany(Function(s) s.Points.Select(Function(p) p.Argument)).Distinct().ToList()
            Dim all = Series.SelectMany(Function(s) s.Points.Select(Function(p) p.Value)).ToList()
            Dim max = Math.Max(0, If(all.Count > 0, all.Max(), 0)), min = Math.Min(0, If(all.Count > 0, all.Min(), 0))
            If max = min Then max = min + 1
            Dim top = 20 + 18 * Titles.Count, left = 50.0, bottom = h - 60, right = w - 120
            Dim y = Function(v As Double) bottom - (v - min) / (max - min) * (bottom - top)
            Dim svg As New System.Text.StringBuilder
            svg.AppendFormat(inv, "<svg xmlns=""http://www.w3.org/2000/svg"" width=""{0}"" height=""{1}"" font-family=""Arial"" font-size=""10"">", w, h)
            For i = 0 To Titles.Count - 1
                svg.AppendFormat(inv, "<text x=""{0}"" y=""{1}"" text-anchor=""middle"" font-size=""13"" font-weight=""bold"">{2}</text>", w / 2, 16 + 18 * i, HttpUtility.HtmlEncode(Titles(i).Text))
            Next
            svg.AppendFormat(inv, "<line x1=""{0}"" y1=""{1}"" x2=""{0}"" y2=""{2}"" stroke=""#888""/><line x1=""{0}"" y1=""{3}"" x2=""{4}"" y2=""{3}"" stroke=""#888""/>", left, top, bottom, y(0), right)
            For k = 0 To 4
                Dim v = min + (max - min) * k / 4
                svg.AppendFormat(inv, "<text x=""{0}"" y=""{1}"" text-anchor=""end"">{2}</text>", left - 4, y(v) + 3, v.ToString("0.##", CultureInfo.CurrentCulture))
            Next
            Dim groupW = If(args.Count > 0, (right - left) / args.Count, 0), barW = If(Series.Count > 0, groupW * 0.8 / Series.Count, 0)
            For a = 0 To args.Count - 1
                Dim gx = left + a * groupW, arg = args(a)
                svg.AppendFormat(inv, "<text x=""{0}"" y=""{1}"" text-anchor=""end"" transform=""rotate(-30 {0} {1})"">{2}</text>", gx + groupW / 2, bottom + 14, HttpUtility.HtmlEncode(arg))
                For s = 0 To Series.Count - 1
                    For Each p In Series(s).Points.Where(Function(x) x.Argument = arg)
                        Dim x0 = gx + groupW * 0.1 + s * barW, y0 = Math.Min(y(p.Value), y(0)), bh = Math.Abs(y(p.Value) - y(0))
                        svg.AppendFormat(inv, "<rect x=""{0:0.#}"" y=""{1:0.#}"" width=""{2:0.#}"" height=""{3:0.#}"" fill=""{4}""/>", x0, y0, Math.Max(1, barW - 2), bh, Colors(s Mod Colors.Length))
                        svg.AppendFormat(inv, "<text x=""{0:0.#}"" y=""{1:0.#}"" text-anchor=""middle"" font-size=""9"">{2}</text>", x0 + barW / 2, y0 - 3, HttpUtility.HtmlEncode(labels(p)))
                    Next
                Next
            Next
            For s = 0 To Series.Count - 1
                svg.AppendFormat(inv, "<rect x=""{0}"" y=""{1}"" width=""10"" height=""10"" fill=""{2}""/><text x=""{3}"" y=""{4}"">{5}</text>", right + 15, top + s * 16, Colors(s Mod Colors.Length), right + 30, top + s * 16 + 9, HttpUtility.HtmlEncode(Series(s).Name))
            Next
            svg.Append("</svg>")
            writer.Write(svg.ToString())
        End Sub
    End Class
End Namespace
