' Stand-in for FarPoint Spread for WinForms: cell styles, named styles, header renderers, skins,
' focus and selection renderers and cell borders, written from 024's calls. Styles feed the
' grid's colours, fonts and alignment; the renderers and skins keep their settings and draw
' plainly (a skin applies its header and selection colours, borders paint their lines).
Imports System.Drawing.Drawing2D
Imports FarPoint.Win.Spread.CellType

Namespace FarPoint.Win
    Public Enum VisualStyles
        Auto
        Off
    End Enum
    Public Enum BevelBorderType
        Lowered
        Raised
    End Enum
    Public Enum ComplexBorderSideStyle
        None
        ''' <summary>
        ''' The library's ComplexBorderSideStyle has more line styles than these two; this stub
        ''' offers only None and DoubleLine.
        ''' </summary>
        DoubleLine
    End Enum
    Public Enum AutoSearch
        None
        SingleCharacter
        SingleCharacterGreater
    End Enum
    Public Enum ButtonAlign
        ''' <summary>
        ''' The library's ButtonAlign also has Left; this stub has only Right.
        ''' </summary>
        Right
    End Enum
    Public Enum RenderStyle
        Normal
        Stretch
    End Enum

    ''' <summary>A line drawn round a cell.</summary>
    Public MustInherit Class Border
        Public MustOverride Sub Paint(g As Graphics, r As Rectangle)
    End Class

    Public Class BevelBorder
        Inherits Border
        Private ReadOnly _type As BevelBorderType
        Public Sub New(type As BevelBorderType)
            _type = type
        End Sub
        Public Overrides Sub Paint(g As Graphics, r As Rectangle)
            ControlPaint.DrawBorder3D(g, r, If(_type = BevelBorderType.Raised, Border3DStyle.RaisedInner, Border3DStyle.SunkenOuter))
        End Sub
    End Class

    ''' <summary>An outer border with an inner border drawn one pixel inside it.</summary>
    Public Class CompoundBorder
        Inherits Border
        Private ReadOnly _outer, _inner As Border
        Public Sub New(outer As Border, inner As Border)
            _outer = outer
            _inner = inner
        End Sub
        Public Overrides Sub Paint(g As Graphics, r As Rectangle)
            _outer.Paint(g, r)
            r.Inflate(-1, -1)
            _inner.Paint(g, r)
        End Sub
    End Class

    Public Class ComplexBorderSide
        Private ReadOnly _style As ComplexBorderSideStyle
        Public Sub New(style As ComplexBorderSideStyle)
            _style = style
        End Sub
        Friend ReadOnly Property Style As ComplexBorderSideStyle
            Get
                Return _style
            End Get
        End Property
    End Class

    ''' <summary>A border whose sides share one line style (a double line draws two rectangles).</summary>
    Public Class ComplexBorder
        Inherits Border
        Private ReadOnly _side As ComplexBorderSide
        Public Sub New(side As ComplexBorderSide)
            _side = side
        End Sub
        Public Overrides Sub Paint(g As Graphics, r As Rectangle)
            If _side.Style = ComplexBorderSideStyle.None Then Return
            r.Width -= 1 : r.Height -= 1
            g.DrawRectangle(Pens.Black, r)
            If _side.Style = ComplexBorderSideStyle.DoubleLine Then
                r.Inflate(-2, -2)
                g.DrawRectangle(Pens.Black, r)
            End If
        End Sub
    End Class
End Namespace

Namespace FarPoint.Win.Spread

    Public Enum CellHorizontalAlignment
        General
        Left
        Center
        Right
    End Enum
    Public Enum CellVerticalAlignment
        General
        Top
        ''' <summary>
        ''' The library's CellVerticalAlignment also has Bottom; this stub stops at Center.
        ''' </summary>
        Center
    End Enum
    Public Enum NoteStyle
        [Default]
        ShowNoNotes
        ShowOnSelection
        PopupNote
        HoverShowing
    End Enum
    Public Enum GridLines
        None
        ''' <summary>
        ''' The library's GridLines also has Horizontal and Vertical; this stub has only None and
        ''' Both. A SheetSkin therefore either shows all lines or none.
        ''' </summary>
        Both
    End Enum

    ''' <summary>Something that paints cells: the cell types and the header renderers.</summary>
    Public Interface ICellRenderer
    End Interface

    ''' <summary>
    ''' A set of appearance settings. Each setting not set here is taken from the style this one
    ''' inherits from (a cell from its row, column and area defaults).
    ''' </summary>
    Public Class StyleInfo
        Friend ReadOnly Bag As New Dictionary(Of String, Object)

        ''' <summary>This style's own setting, else (if inherit) the inherited one; Nothing when unset.</summary>
        Friend Overridable Function GetP(name As String, Optional inherit As Boolean = True) As Object
            Dim v As Object = Nothing
            If Bag.TryGetValue(name, v) Then Return v
            Return If(inherit, Inherited(name), Nothing)
        End Function
        Friend Overridable Sub SetP(name As String, value As Object)
            Bag(name) = value
            OnChanged(name)
        End Sub
        Friend Overridable Function Inherited(name As String) As Object
            ' Here the base style inherits nothing, and NamedStyle does not override this either.
            ' Setting Parent to a named style's name stores the name but never pulls that style's
            ' settings, unlike the library, where unset settings come from the parent style.
            Return Nothing
        End Function
        Friend Overridable Sub OnChanged(name As String)
        End Sub
        Friend Function GetOr(Of T)(name As String, dflt As T, Optional inherit As Boolean = True) As T
            Dim v = GetP(name, inherit)
            If v Is Nothing Then Return dflt
            Return CType(v, T)
        End Function

        Public Property BackColor As Color
            Get
                Return GetOr("BackColor", Color.Empty)
            End Get
            Set(value As Color)
                SetP("BackColor", value)
            End Set
        End Property
        Public Sub ResetBackColor()
            ' Storing Nothing keeps the key in Bag, so GetP finds it and never reaches Inherited,
            ' and BackColor then reads Color.Empty. In the library, a reset lets the inherited
            ' colour show again. SpreadSkin.CopyStyle also copies this Nothing onto the target.
            SetP("BackColor", Nothing)
        End Sub
        Public Property ForeColor As Color
            Get
                Return GetOr("ForeColor", Color.Empty)
            End Get
            Set(value As Color)
                SetP("ForeColor", value)
            End Set
        End Property
        Public Property Font As Font
            Get
                Return GetOr(Of Font)("Font", Nothing)
            End Get
            Set(value As Font)
                SetP("Font", value)
            End Set
        End Property
        Public Property HorizontalAlignment As CellHorizontalAlignment
            Get
                Return GetOr("HorizontalAlignment", CellHorizontalAlignment.General)
            End Get
            Set(value As CellHorizontalAlignment)
                SetP("HorizontalAlignment", value)
            End Set
        End Property
        Public Property VerticalAlignment As CellVerticalAlignment
            Get
                Return GetOr("VerticalAlignment", CellVerticalAlignment.General)
            End Get
            Set(value As CellVerticalAlignment)
                SetP("VerticalAlignment", value)
            End Set
        End Property
        ''' <summary>A locked cell cannot be edited.</summary>
        Public Property Locked As Boolean
            Get
                Return GetOr("Locked", False)
            End Get
            Set(value As Boolean)
                SetP("Locked", value)
            End Set
        End Property
        ''' <summary>False: the cell is skipped when moving from cell to cell.</summary>
        Public Property CanFocus As Boolean
            Get
                Return GetOr("CanFocus", True)
            End Get
            Set(value As Boolean)
                SetP("CanFocus", value)
            End Set
        End Property
        Public Property CellType As ICellType
            Get
                Return GetOr(Of ICellType)("CellType", Nothing)
            End Get
            Set(value As ICellType)
                SetP("CellType", value)
            End Set
        End Property
        Public Property Renderer As ICellRenderer
            Get
                Return GetOr(Of ICellRenderer)("Renderer", Nothing)
            End Get
            Set(value As ICellRenderer)
                SetP("Renderer", value)
            End Set
        End Property
        Public Property Border As Border
            Get
                Return GetOr(Of Border)("Border", Nothing)
            End Get
            Set(value As Border)
                SetP("Border", value)
            End Set
        End Property
        Public Property NoteStyle As NoteStyle
            Get
                Return GetOr("NoteStyle", NoteStyle.Default)
            End Get
            Set(value As NoteStyle)
                SetP("NoteStyle", value)
            End Set
        End Property
        Public Property NoteIndicatorColor As Color
            Get
                Return GetOr("NoteIndicatorColor", Color.Red)
            End Get
            Set(value As Color)
                SetP("NoteIndicatorColor", value)
            End Set
        End Property
        ''' <summary>Name of the named style this one is based on.</summary>
        Public Property Parent As String
            Get
                Return GetOr(Of String)("Parent", Nothing, False)
            End Get
            Set(value As String)
                SetP("Parent", value)
            End Set
        End Property
        Public Property VisualStyles As VisualStyles
            Get
                Return GetOr("VisualStyles", VisualStyles.Auto)
            End Get
            Set(value As VisualStyles)
                SetP("VisualStyles", value)
            End Set
        End Property
    End Class

    ''' <summary>A style with a name, kept in the spread's NamedStyles.</summary>
    Public Class NamedStyle
        Inherits StyleInfo
        Private ReadOnly _name As String
        Public Sub New(name As String)
            _name = name
        End Sub
        Friend ReadOnly Property Name As String
            Get
                Return _name
            End Get
        End Property
    End Class

    Public Class NamedStyleCollection
        Inherits List(Of NamedStyle)
        Public Shadows Sub AddRange(styles As NamedStyle())
            MyBase.AddRange(styles)
        End Sub
    End Class

    ''' <summary>Paints over the selected cells.</summary>
    Public Interface ISelectionRenderer
        Sub PaintSelection(g As Graphics, x As Integer, y As Integer, width As Integer, height As Integer)
    End Interface

    ''' <summary>Fills the selection with a see-through gradient between two colours.</summary>
    Public Class GradientSelectionRenderer
        Implements ISelectionRenderer
        Private ReadOnly _c1, _c2 As Color
        Private ReadOnly _mode As LinearGradientMode
        Private ReadOnly _alpha As Integer
        Public Sub New(color1 As Color, color2 As Color, mode As LinearGradientMode, alpha As Integer)
            _c1 = color1 : _c2 = color2 : _mode = mode : _alpha = alpha
        End Sub
        Public Sub PaintSelection(g As Graphics, x As Integer, y As Integer, width As Integer, height As Integer) Implements ISelectionRenderer.PaintSelection
            If width <= 0 OrElse height <= 0 Then Return
            Dim r As New Rectangle(x, y, width, height)
            Using b As New LinearGradientBrush(r, Color.FromArgb(_alpha * 255 \ 100, _c1), Color.FromArgb(_alpha * 255 \ 100, _c2), _mode)
                g.FillRectangle(b, r)
            End Using
        End Sub
    End Class

    ''' <summary>Draws the active cell's frame.</summary>
    Public Class FocusIndicatorRenderer
        Friend Overridable Sub Paint(g As Graphics, r As Rectangle)
            r.Width -= 1 : r.Height -= 1
            g.DrawRectangle(Pens.Black, r)
        End Sub
    End Class

    Public Class EnhancedFocusIndicatorRenderer
        Inherits FocusIndicatorRenderer
    End Class

    ''' <summary>A solid frame of the given colour and thickness round the active cell.</summary>
    Public Class SolidFocusIndicatorRenderer
        Inherits FocusIndicatorRenderer
        Private ReadOnly _color As Color
        Private ReadOnly _thickness As Integer
        Public Sub New(color As Color, thickness As Integer)
            _color = color
            _thickness = thickness
        End Sub
        Friend Overrides Sub Paint(g As Graphics, r As Rectangle)
            If _color.A = 0 Then Return
            Using p As New Pen(_color, _thickness) With {.Alignment = PenAlignment.Inset}
                g.DrawRectangle(p, r.X, r.Y, r.Width - 1, r.Height - 1)
            End Using
        End Sub
    End Class

    ''' <summary>Colours of the scroll bars and sheet tabs (kept; the grid's own scroll bars are drawn).</summary>
    Public Class EnhancedInterfaceRenderer
        Public Property ScrollBoxBackgroundColor As Color
        Public Property SheetTabLowerActiveColor As Color
        Public Property SheetTabLowerNormalColor As Color
        Public Property SheetTabUpperActiveColor As Color
        Public Property SheetTabUpperNormalColor As Color
        Public Property TabStripBackgroundColor As Color
        ''' <summary>Colour of the space beyond the last row and column.</summary>
        Public Property GrayAreaColor As Color
    End Class

    Public Class EnhancedScrollBarRenderer
    End Class

    ''' <summary>
    ''' A look for a whole spread: default styles of the data area, headers, footer and corner,
    ''' and the focus and selection renderers. Apply copies them onto every sheet.
    ''' </summary>
    Public Class SpreadSkin
        Public Property Name As String
        Public Property DefaultStyle As NamedStyle
        Public Property ColumnHeaderDefaultStyle As NamedStyle
        Public Property RowHeaderDefaultStyle As NamedStyle
        Public Property ColumnFooterDefaultStyle As NamedStyle
        Public Property CornerDefaultStyle As NamedStyle
        Public Property FocusRenderer As FocusIndicatorRenderer
        Public Property SelectionRenderer As ISelectionRenderer
        Public Property InterfaceRenderer As EnhancedInterfaceRenderer
        Public Property ScrollBarRenderer As EnhancedScrollBarRenderer

        ''' <summary>
        ''' This stub never uses ScrollBarRenderer.
        ''' </summary>
        Public Sub Apply(spread As FpSpread)
            If FocusRenderer IsNot Nothing Then spread.FocusRenderer = FocusRenderer
            If SelectionRenderer IsNot Nothing Then spread.SelectionRenderer = SelectionRenderer
            If InterfaceRenderer IsNot Nothing Then spread.InterfaceRenderer = InterfaceRenderer
            For Each s As SheetView In spread.Sheets
                CopyStyle(DefaultStyle, s.DefaultStyle)
                CopyStyle(ColumnHeaderDefaultStyle, s.ColumnHeader.DefaultStyle)
                CopyStyle(RowHeaderDefaultStyle, s.RowHeader.DefaultStyle)
                CopyStyle(ColumnFooterDefaultStyle, s.ColumnFooter.DefaultStyle)
                CopyStyle(CornerDefaultStyle, s.SheetCornerStyle)
            Next
            spread.Invalidate(True)
        End Sub
        Private Shared Sub CopyStyle(source As StyleInfo, target As StyleInfo)
            If source Is Nothing Then Return
            For Each kv In source.Bag
                target.SetP(kv.Key, kv.Value)
            Next
        End Sub
    End Class

    ''' <summary>Ready-made skins: each sets header, corner and data colours.</summary>
    Public NotInheritable Class DefaultSpreadSkins
        Private Sub New()
        End Sub
        Private Shared Function Make(name As String, header As Color, data As Color, fore As Color) As SpreadSkin
            Dim h As New NamedStyle(name & "Header") With {.BackColor = header, .ForeColor = fore}
            Return New SpreadSkin With {
                .Name = name,
                .DefaultStyle = New NamedStyle(name & "Data") With {.BackColor = data, .ForeColor = Color.Black},
                .ColumnHeaderDefaultStyle = h, .RowHeaderDefaultStyle = h, .ColumnFooterDefaultStyle = h, .CornerDefaultStyle = h}
        End Function
        Public Shared ReadOnly [Default] As SpreadSkin = Make("Default", SystemColors.Control, SystemColors.Window, SystemColors.ControlText)
        Public Shared ReadOnly ArcticSea As SpreadSkin = Make("ArcticSea", Color.FromArgb(196, 220, 240), Color.AliceBlue, Color.Black)
        Public Shared ReadOnly Grayscale As SpreadSkin = Make("Grayscale", Color.Gray, Color.Gainsboro, Color.White)
        Public Shared ReadOnly Metallic As SpreadSkin = Make("Metallic", Color.Silver, Color.WhiteSmoke, Color.Black)
        Public Shared ReadOnly Midnight As SpreadSkin = Make("Midnight", Color.MidnightBlue, Color.Lavender, Color.White)
        Public Shared ReadOnly Newspaper As SpreadSkin = Make("Newspaper", Color.Black, Color.White, Color.White)
        Public Shared ReadOnly Rose As SpreadSkin = Make("Rose", Color.RosyBrown, Color.MistyRose, Color.White)
        Public Shared ReadOnly Sandstorm As SpreadSkin = Make("Sandstorm", Color.Tan, Color.Cornsilk, Color.Black)
        Public Shared ReadOnly Seashell As SpreadSkin = Make("Seashell", Color.PeachPuff, Color.SeaShell, Color.Black)
    End Class

    ''' <summary>
    ''' A sheet's look: the settings are kept in the order given; the grid-line setting among
    ''' them shows or hides the grid lines.
    ''' </summary>
    Public Class SheetSkin
        Private ReadOnly _name As String
        Private ReadOnly _settings As Object()
        Public Sub New(name As String, ParamArray settings As Object())
            _name = name
            _settings = settings
        End Sub
        Friend ReadOnly Property GridLines As GridLines
            Get
                For Each s In _settings
                    If TypeOf s Is GridLines Then Return CType(s, GridLines)
                Next
                Return GridLines.Both
            End Get
        End Property
    End Class

    ''' <summary>What a cell type's PaintCell draws with.</summary>
    Public Class Appearance
        Public Property ForeColor As Color
        Public Property BackColor As Color
        Public Property Font As Font
    End Class

End Namespace

Namespace FarPoint.Win.Spread.CellType
    ''' <summary>Header painters: they keep their colours and font; headers draw plainly with them.</summary>
    Public Class HeaderRenderer
        Implements ICellRenderer
        Public Property Name As String
        Public Property BackColor As Color
        Public Property ForeColor As Color
        Public Property Font As Font
        Public Property RightToLeft As RightToLeft
        Public Property TextRotationAngle As Double
        Public Property SelectedActiveBackgroundColor As Color
        Public Property SelectedBackgroundColor As Color
        Public Property SelectedGridLineColor As Color
    End Class
    Public Class ColumnHeaderRenderer
        Inherits HeaderRenderer
    End Class
    Public Class EnhancedColumnHeaderRenderer
        Inherits HeaderRenderer
    End Class
    Public Class EnhancedRowHeaderRenderer
        Inherits HeaderRenderer
    End Class
    Public Class EnhancedCornerRenderer
        Inherits HeaderRenderer
    End Class
End Namespace
