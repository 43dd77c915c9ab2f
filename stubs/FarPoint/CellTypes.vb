' Stand-in for FarPoint Spread for WinForms: the cell types (FarPoint.Win.Spread.CellType),
' written from 024's calls. A cell type turns a cell's value into its shown text and back, picks
' the grid editor (text box, check box, button, image, FpCombo drop-down, colour dialog), sets the
' editor up, and paints what the plain grid cell does not (button colours, check pictures,
' colour swatches).
Imports System.Drawing.Drawing2D
Imports System.Drawing.Text
Imports System.Globalization

Namespace FarPoint.Win.Spread.CellType

    Public Interface ICellType
    End Interface

    Public Enum LeadingZero
        Yes
        No
    End Enum
    Public Enum DateTimeFormat
        ShortDate
        UserDefined
    End Enum
    ''' <summary>What a combo cell stores as its value: the item text, or its ItemData entry.</summary>
    Public Enum EditorValue
        [String]
        ItemData
    End Enum
    Public Enum ColorPickerStyle
        All
    End Enum
    Public Enum CharacterSet
        Ascii
        Numeric
        AlphaNumeric
    End Enum
    Public Enum BackStyle
        [Default]
        Gradient
    End Enum

    Friend Enum GridCellKind
        Text
        Check
        Button
        Image
        Combo
        ColorPick
    End Enum

    ''' <summary>What every cell type shares: text in and out, the editor, painting.</summary>
    Public MustInherit Class BaseCellType
        Implements ICellType, ICellRenderer

        Friend Overridable ReadOnly Property Kind As GridCellKind
            Get
                Return GridCellKind.Text
            End Get
        End Property
        ''' <summary>The value as the cell shows it.</summary>
        Friend Overridable Function Format(value As Object) As String
            Return If(value Is Nothing, "", Convert.ToString(value))
        End Function
        ''' <summary>The value a typed text stands for.</summary>
        Friend Overridable Function Parse(text As String) As Object
            Return text
        End Function
        ''' <summary>What the grid cell shows (text, check state, image).</summary>
        Friend Overridable Function ToGrid(value As Object) As Object
            Return Format(value)
        End Function
        ''' <summary>The value from what the grid cell's editor gives back.</summary>
        Friend Overridable Function FromGrid(gridValue As Object) As Object
            Return Parse(If(gridValue Is Nothing, "", Convert.ToString(gridValue)))
        End Function
        ''' <summary>Sets up the grid's editor for this type.</summary>
        Friend Overridable Sub InitEditor(editor As Control)
            Dim tb = TryCast(editor, TextBox)
            If tb IsNot Nothing Then
                tb.PasswordChar = ChrW(0)
                tb.MaxLength = 32767
                tb.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
            End If
        End Sub
        ''' <summary>False refuses a typed character.</summary>
        Friend Overridable Function AcceptsChar(c As Char) As Boolean
            Return True
        End Function
        ''' <summary>Paints what the grid cell does not; True when the cell is fully painted.</summary>
        Friend Overridable Function CustomPaint(g As Graphics, r As Rectangle, value As Object, app As Appearance) As Boolean
            Return False
        End Function
        ''' <summary>Paints the cell; a type that overrides this draws its cells itself.</summary>
        Public Overridable Sub PaintCell(g As Graphics, r As Rectangle, appearance As Appearance, value As Object, isSelected As Boolean, isLocked As Boolean, zoomFactor As Single)
            Using b As New SolidBrush(appearance.BackColor)
                g.FillRectangle(b, r)
            End Using
            TextRenderer.DrawText(g, Format(value), appearance.Font, r, appearance.ForeColor, TextFormatFlags.VerticalCenter Or TextFormatFlags.Left)
        End Sub
        Friend ReadOnly Property PaintsItself As Boolean
            Get
                Return Me.GetType().GetMethod("PaintCell").DeclaringType IsNot GetType(BaseCellType)
            End Get
        End Property

        Friend Shared Function ToDouble(value As Object, ByRef d As Double) As Boolean
            If value Is Nothing Then Return False
            If TypeOf value Is String Then Return Double.TryParse(CStr(value), NumberStyles.Any, CultureInfo.CurrentCulture, d)
            Try
                d = Convert.ToDouble(value)
                Return True
            Catch ex As InvalidCastException
                Return False
            End Try
        End Function
    End Class

    Public Class GeneralCellType
        Inherits BaseCellType
        Public Property BackgroundImage As Image
        Friend Overrides Function CustomPaint(g As Graphics, r As Rectangle, value As Object, app As Appearance) As Boolean
            If BackgroundImage Is Nothing Then Return False
            g.DrawImage(BackgroundImage, r)
            TextRenderer.DrawText(g, Format(value), app.Font, r, app.ForeColor, TextFormatFlags.VerticalCenter)
            Return True
        End Function
    End Class

    ''' <summary>Text: length limit, letter case, password character, digits-only or letters and digits only.</summary>
    Public Class TextCellType
        Inherits BaseCellType
        Public Property MaxLength As Integer = 32767
        Public Property CharacterCasing As CharacterCasing = CharacterCasing.Normal
        Public Property PasswordChar As Char
        Public Property CharacterSet As CharacterSet
        ' A password cell shows one PasswordChar per character (its Text stays the real text).
        Friend Overrides Function CustomPaint(g As Graphics, r As Rectangle, value As Object, app As Appearance) As Boolean
            If PasswordChar = ChrW(0) Then Return False
            TextRenderer.DrawText(g, New String(PasswordChar, Format(value).Length), app.Font, r, app.ForeColor, TextFormatFlags.VerticalCenter)
            Return True
        End Function
        Friend Overrides Function Parse(text As String) As Object
            If text Is Nothing Then Return Nothing
            If CharacterCasing = CharacterCasing.Upper Then text = text.ToUpper()
            If CharacterCasing = CharacterCasing.Lower Then text = text.ToLower()
            Return If(text.Length > MaxLength AndAlso MaxLength > 0, text.Substring(0, MaxLength), text)
        End Function
        Friend Overrides Sub InitEditor(editor As Control)
            MyBase.InitEditor(editor)
            Dim tb = TryCast(editor, TextBox)
            If tb Is Nothing Then Return
            tb.MaxLength = If(MaxLength > 0, MaxLength, 32767)
            tb.CharacterCasing = CharacterCasing
            tb.PasswordChar = PasswordChar
        End Sub
        Friend Overrides Function AcceptsChar(c As Char) As Boolean
            If CharacterSet = CharacterSet.AlphaNumeric Then Return Char.IsLetterOrDigit(c) OrElse Char.IsControl(c)
            Return CharacterSet <> CharacterSet.Numeric OrElse Char.IsDigit(c) OrElse Char.IsControl(c)
        End Function
    End Class

    ''' <summary>Numbers: stored as Double, shown with DecimalPlaces, kept between the minimum and maximum.</summary>
    Public Class NumberCellType
        Inherits BaseCellType
        Public Property DecimalPlaces As Integer = 2
        Public Property FixedPoint As Boolean = True
        Public Property LeadingZero As LeadingZero
        Public Property MinimumValue As Double = -99999999999999.0
        Public Property MaximumValue As Double = 99999999999999.0
        ''' <summary>
        ''' SpinButton is only stored and nothing in this stub reads it, whereas in Spread it shows
        ''' spin buttons in the cell for stepping the number.
        ''' </summary>
        Public Property SpinButton As Boolean
        Friend Overridable ReadOnly Property Scale As Double
            Get
                Return 1
            End Get
        End Property
        Friend Overrides Function Format(value As Object) As String
            Dim d As Double
            If Not ToDouble(value, d) Then Return MyBase.Format(value)
            Dim s = (d * Scale).ToString(If(FixedPoint, "F" & DecimalPlaces, "0." & New String("#"c, DecimalPlaces)), CultureInfo.CurrentCulture)
            If LeadingZero = LeadingZero.No Then
                If s.StartsWith("0.") OrElse s.StartsWith("0,") Then s = s.Substring(1)
                If s.StartsWith("-0.") OrElse s.StartsWith("-0,") Then s = "-" & s.Substring(2)
            End If
            Return s
        End Function
        Friend Overrides Function Parse(text As String) As Object
            Dim d As Double
            If text Is Nothing OrElse Not Double.TryParse(text.Replace("%", "").Trim(), NumberStyles.Any, CultureInfo.CurrentCulture, d) Then Return Nothing
            Return Math.Min(MaximumValue, Math.Max(MinimumValue, d / Scale))
        End Function
        Friend Overrides Function AcceptsChar(c As Char) As Boolean
            Return Char.IsDigit(c) OrElse Char.IsControl(c) OrElse c = "-"c OrElse
                CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator.IndexOf(c) >= 0 OrElse c = "%"c
        End Function
    End Class

    ''' <summary>Percent: the value is a fraction (0.15), shown as 15.00%.</summary>
    Public Class PercentCellType
        Inherits NumberCellType
        Friend Overrides ReadOnly Property Scale As Double
            Get
                Return 100
            End Get
        End Property
        Friend Overrides Function Format(value As Object) As String
            Dim s = MyBase.Format(value)
            Return If(s = "" OrElse Not ToDouble(value, 0), s, s & "%")
        End Function
    End Class

    ''' <summary>The pictures a check box cell draws for checked and unchecked.</summary>
    Public Class CheckBoxPicture
        Public Property [True] As Image
        Public Property [False] As Image
    End Class

    ''' <summary>Check box: the value is True or False (numbers: non-zero is checked).</summary>
    Public Class CheckBoxCellType
        Inherits BaseCellType
        Private ReadOnly _picture As New CheckBoxPicture
        Public ReadOnly Property Picture As CheckBoxPicture
            Get
                Return _picture
            End Get
        End Property
        Friend Overrides ReadOnly Property Kind As GridCellKind
            Get
                Return GridCellKind.Check
            End Get
        End Property
        Friend Shared Function IsChecked(value As Object) As Boolean
            If value Is Nothing Then Return False
            If TypeOf value Is Boolean Then Return CBool(value)
            Dim d As Double
            If ToDouble(value, d) Then Return d <> 0
            Return String.Equals(Convert.ToString(value), "True", StringComparison.OrdinalIgnoreCase)
        End Function
        Friend Overrides Function Format(value As Object) As String
            Return IsChecked(value).ToString()
        End Function
        Friend Overrides Function Parse(text As String) As Object
            Return IsChecked(text)
        End Function
        Friend Overrides Function ToGrid(value As Object) As Object
            Return IsChecked(value)
        End Function
        Friend Overrides Function FromGrid(gridValue As Object) As Object
            Return IsChecked(gridValue)
        End Function
        Friend Overrides Function CustomPaint(g As Graphics, r As Rectangle, value As Object, app As Appearance) As Boolean
            Dim img = If(IsChecked(value), _picture.True, _picture.False)
            If img Is Nothing Then Return False
            g.DrawImage(img, r.X + (r.Width - img.Width) \ 2, r.Y + (r.Height - img.Height) \ 2, img.Width, img.Height)
            Return True
        End Function
    End Class

    ''' <summary>Date and time: stored as Date, shown in the chosen format.</summary>
    Public Class DateTimeCellType
        Inherits BaseCellType
        Public Property DateTimeFormat As DateTimeFormat
        Public Property UserDefinedFormat As String = ""
        Public Property DateSeparator As String = CultureInfo.CurrentCulture.DateTimeFormat.DateSeparator
        ''' <summary>
        ''' DateDefault, TimeDefault, MaximumTime, Calendar and CalendarSurroundingDaysColor are
        ''' only stored and no code here reads them, whereas Spread uses them for the cell's pop-up
        ''' calendar and for the defaults and limits of entered values.
        ''' </summary>
        Public Property DateDefault As Date
        Public Property TimeDefault As Date
        Public Property MaximumTime As TimeSpan = TimeSpan.FromDays(1).Subtract(TimeSpan.FromTicks(1))
        Public Property Calendar As Calendar
        Public Property CalendarSurroundingDaysColor As Color
        Private ReadOnly Property Pattern As String
            Get
                If DateTimeFormat = DateTimeFormat.UserDefined AndAlso UserDefinedFormat <> "" Then Return UserDefinedFormat
                Return CultureInfo.CurrentCulture.DateTimeFormat.ShortDatePattern.Replace(CultureInfo.CurrentCulture.DateTimeFormat.DateSeparator, "'" & DateSeparator & "'")
            End Get
        End Property
        Friend Overrides Function Format(value As Object) As String
            If TypeOf value Is Date Then Return CDate(value).ToString(Pattern, CultureInfo.CurrentCulture)
            Dim d = Parse(Convert.ToString(value))
            If d IsNot Nothing Then Return CDate(d).ToString(Pattern, CultureInfo.CurrentCulture)
            Return MyBase.Format(value)
        End Function
        Friend Overrides Function Parse(text As String) As Object
            Dim d As Date
            If String.IsNullOrWhiteSpace(text) Then Return Nothing
            If Date.TryParseExact(text.Trim(), Pattern, CultureInfo.CurrentCulture, DateTimeStyles.None, d) Then Return d
            If Date.TryParse(text, CultureInfo.CurrentCulture, DateTimeStyles.None, d) Then Return d
            Return Nothing
        End Function
    End Class

    ''' <summary>
    ''' Drop-down list: Items are shown; the value is the item text or its ItemData entry
    ''' (EditorValue). Editable False allows only listed items.
    ''' </summary>
    Public Class ComboBoxCellType
        Inherits BaseCellType
        Public Property Items As String() = New String() {}
        Public Property ItemData As String() = New String() {}
        Public Property EditorValue As EditorValue
        Public Property Editable As Boolean = True
        Public Property AutoSearch As AutoSearch
        Public Property AutoCompleteMode As AutoCompleteMode
        ''' <summary>
        ''' ButtonAlign is only stored here; in Spread it places the drop-down button at the cell's
        ''' left or right edge.
        ''' </summary>
        Public Property ButtonAlign As ButtonAlign = ButtonAlign.Right
        Friend Overrides ReadOnly Property Kind As GridCellKind
            Get
                Return GridCellKind.Combo
            End Get
        End Property
        Friend Overrides Function Format(value As Object) As String
            If value Is Nothing Then Return ""
            If EditorValue = EditorValue.ItemData AndAlso ItemData IsNot Nothing AndAlso Items IsNot Nothing Then
                Dim i = Array.IndexOf(ItemData, Convert.ToString(value))
                If i >= 0 AndAlso i < Items.Length Then Return Items(i)
            End If
            Return Convert.ToString(value)
        End Function
        Friend Overrides Function Parse(text As String) As Object
            Dim i = If(Items Is Nothing, -1, Array.IndexOf(Items, text))
            If i < 0 Then Return If(Editable, text, Nothing)
            If EditorValue = EditorValue.ItemData AndAlso ItemData IsNot Nothing AndAlso i < ItemData.Length Then Return ItemData(i)
            Return text
        End Function
        Friend Overrides Sub InitEditor(editor As Control)
            Dim c = TryCast(editor, FpCombo)
            If c Is Nothing Then Return
            c.BeginUpdate()
            c.Items.Clear()
            If Items IsNot Nothing Then c.Items.AddRange(Items)
            c.ItemData = If(ItemData, New String() {})
            c.DropDownStyle = If(Editable, ComboBoxStyle.DropDown, ComboBoxStyle.DropDownList)
            If Editable Then
                c.AutoCompleteSource = AutoCompleteSource.ListItems
                c.AutoCompleteMode = If(AutoCompleteMode = AutoCompleteMode.None AndAlso AutoSearch <> AutoSearch.None, AutoCompleteMode.Append, AutoCompleteMode)
            Else
                c.AutoCompleteMode = AutoCompleteMode.None
            End If
            c.EndUpdate()
        End Sub
    End Class

    ''' <summary>A push button: shows Text (else the cell's text) on a gradient between its colours.</summary>
    Public Class ButtonCellType
        Inherits BaseCellType
        Public Property Text As String = ""
        Public Property ButtonColor As Color = SystemColors.ButtonFace
        Public Property ButtonColor2 As Color = SystemColors.ButtonFace
        Public Property LightColor As Color = SystemColors.ControlLightLight
        Public Property DarkColor As Color = SystemColors.ControlDark
        Public Property GradientMode As LinearGradientMode = LinearGradientMode.Vertical
        Public Property HotkeyPrefix As HotkeyPrefix = HotkeyPrefix.None
        Public Property BackgroundStyle As BackStyle
        Friend Overrides ReadOnly Property Kind As GridCellKind
            Get
                Return GridCellKind.Button
            End Get
        End Property
        Friend Overrides Function ToGrid(value As Object) As Object
            Return If(Text <> "", Text, Format(value))
        End Function
        Friend Overrides Function CustomPaint(g As Graphics, r As Rectangle, value As Object, app As Appearance) As Boolean
            Dim b = Rectangle.Inflate(r, -1, -1)
            If b.Width <= 0 OrElse b.Height <= 0 Then Return True
            Using br As New LinearGradientBrush(b, ButtonColor, If(BackgroundStyle = BackStyle.Gradient OrElse ButtonColor2 <> ButtonColor, ButtonColor2, ButtonColor), GradientMode)
                g.FillRectangle(br, b)
            End Using
            Using light As New Pen(LightColor), dark As New Pen(DarkColor)
                g.DrawLine(light, b.Left, b.Top, b.Right - 1, b.Top)
                g.DrawLine(light, b.Left, b.Top, b.Left, b.Bottom - 1)
                g.DrawLine(dark, b.Left, b.Bottom - 1, b.Right - 1, b.Bottom - 1)
                g.DrawLine(dark, b.Right - 1, b.Top, b.Right - 1, b.Bottom - 1)
            End Using
            Dim flags = TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter Or
                If(HotkeyPrefix = HotkeyPrefix.None, TextFormatFlags.NoPrefix, If(HotkeyPrefix = HotkeyPrefix.Hide, TextFormatFlags.HidePrefix, TextFormatFlags.Default))
            TextRenderer.DrawText(g, CStr(ToGrid(value)), app.Font, b, app.ForeColor, flags)
            Return True
        End Function
    End Class

    ''' <summary>A picture; Stretch fills the cell with it.</summary>
    Public Class ImageCellType
        Inherits BaseCellType
        ''' <summary>
        ''' Style is only stored and never read here; in Spread it chooses how the picture is fitted
        ''' to the cell, for example stretched to fill it or kept at its own size.
        ''' </summary>
        Public Property Style As RenderStyle
        Friend Overrides ReadOnly Property Kind As GridCellKind
            Get
                Return GridCellKind.Image
            End Get
        End Property
        Friend Overrides Function ToGrid(value As Object) As Object
            Return TryCast(value, Image)
        End Function
        Friend Overrides Function FromGrid(gridValue As Object) As Object
            Return gridValue
        End Function
    End Class

    ''' <summary>A colour: shown as a swatch and its name, picked in the colour dialog.</summary>
    Public Class ColorPickerCellType
        Inherits BaseCellType
        Public Property AllowFullOpen As Boolean
        Public Property Style As ColorPickerStyle
        Friend Overrides ReadOnly Property Kind As GridCellKind
            Get
                Return GridCellKind.ColorPick
            End Get
        End Property
        Friend Shared Function ToColor(value As Object) As Color
            If TypeOf value Is Color Then Return CType(value, Color)
            Dim d As Double
            If ToDouble(value, d) Then Return Color.FromArgb(CInt(d))
            Return If(value Is Nothing, Color.Empty, Color.FromName(Convert.ToString(value)))
        End Function
        Friend Overrides Function Format(value As Object) As String
            Dim c = ToColor(value)
            Return If(c.IsEmpty, "", If(c.IsNamedColor, c.Name, "#" & (c.ToArgb() And &HFFFFFF).ToString("X6")))
        End Function
        Friend Overrides Function Parse(text As String) As Object
            Return If(String.IsNullOrEmpty(text), Nothing, CObj(Color.FromName(text)))
        End Function
        Friend Overrides Function CustomPaint(g As Graphics, r As Rectangle, value As Object, app As Appearance) As Boolean
            Dim c = ToColor(value)
            Dim sw As New Rectangle(r.X + 2, r.Y + 2, Math.Max(0, r.Height - 4), Math.Max(0, r.Height - 4))
            If Not c.IsEmpty Then
                Using b As New SolidBrush(c)
                    g.FillRectangle(b, sw)
                End Using
                g.DrawRectangle(Pens.Black, sw)
            End If
            TextRenderer.DrawText(g, Format(value), app.Font, New Rectangle(sw.Right + 3, r.Y, Math.Max(0, r.Right - sw.Right - 3), r.Height), app.ForeColor, TextFormatFlags.VerticalCenter)
            Return True
        End Function
    End Class

End Namespace
