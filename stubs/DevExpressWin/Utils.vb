' Stand-in for DevExpress.Utils (appearance objects, alignments, format types) and
' DevExpress.LookAndFeel, written from 024's calls. An appearance applies its font, colours and
' text alignment to the WinForms control it belongs to.
Imports System.ComponentModel

Namespace DevExpress.Utils
    Public Enum HorzAlignment
        [Default]
        Center
        Far
    End Enum
    Public Enum VertAlignment
        [Default]
        Center
    End Enum
    Public Enum FormatType
        None
        Numeric
    End Enum

    ''' <summary>Which appearance values are in use; setting a value turns its flag on.</summary>
    Public Class AppearanceOptions
        Private ReadOnly _owner As AppearanceObject
        Private _font, _fore, _back, _text As Boolean
        Friend Sub New(owner As AppearanceObject)
            _owner = owner
        End Sub
        Public Property UseFont As Boolean
            Get
                Return _font
            End Get
            Set(value As Boolean)
                ' Turning a Use flag off only stops later values from being applied in this stub;
                ' the control keeps whatever font or colour was set before, whereas in DevExpress
                ' clearing the flag returns to the default appearance.
                _font = value : _owner.Apply()
            End Set
        End Property
        Public Property UseForeColor As Boolean
            Get
                Return _fore
            End Get
            Set(value As Boolean)
                _fore = value : _owner.Apply()
            End Set
        End Property
        Public Property UseBackColor As Boolean
            Get
                Return _back
            End Get
            Set(value As Boolean)
                _back = value : _owner.Apply()
            End Set
        End Property
        Public Property UseTextOptions As Boolean
            Get
                Return _text
            End Get
            Set(value As Boolean)
                _text = value : _owner.Apply()
            End Set
        End Property
    End Class

    Public Class TextOptions
        Private ReadOnly _owner As AppearanceObject
        Private _h As HorzAlignment
        Private _v As VertAlignment
        Friend Sub New(owner As AppearanceObject)
            _owner = owner
        End Sub
        Public Property HAlignment As HorzAlignment
            Get
                Return _h
            End Get
            Set(value As HorzAlignment)
                _h = value : _owner.Options.UseTextOptions = True
            End Set
        End Property
        Public Property VAlignment As VertAlignment
            Get
                Return _v
            End Get
            Set(value As VertAlignment)
                _v = value : _owner.Options.UseTextOptions = True
            End Set
        End Property
    End Class

    ''' <summary>Font, colours and text alignment of a control.</summary>
    Public Class AppearanceObject
        Private ReadOnly _control As Control
        Private ReadOnly _options As AppearanceOptions
        Private ReadOnly _textOptions As TextOptions
        Private _font As Font
        Private _fore As Color = Color.Empty
        Private _back As Color = Color.Empty
        Public Sub New(control As Control)
            _control = control
            _options = New AppearanceOptions(Me)
            _textOptions = New TextOptions(Me)
        End Sub
        Public ReadOnly Property Options As AppearanceOptions
            Get
                Return _options
            End Get
        End Property
        Public ReadOnly Property TextOptions As TextOptions
            Get
                Return _textOptions
            End Get
        End Property
        Public Property Font As Font
            Get
                Return If(_font, _control.Font)
            End Get
            Set(value As Font)
                _font = value : _options.UseFont = True
            End Set
        End Property
        Public Property ForeColor As Color
            Get
                Return If(_fore.IsEmpty, _control.ForeColor, _fore)
            End Get
            Set(value As Color)
                _fore = value : _options.UseForeColor = True
            End Set
        End Property
        Public Property BackColor As Color
            Get
                Return If(_back.IsEmpty, _control.BackColor, _back)
            End Get
            Set(value As Color)
                _back = value : _options.UseBackColor = True
            End Set
        End Property

        Friend Sub Apply()
            If _options.UseFont AndAlso _font IsNot Nothing Then _control.Font = _font
            If _options.UseForeColor AndAlso Not _fore.IsEmpty Then _control.ForeColor = _fore
            If _options.UseBackColor AndAlso Not _back.IsEmpty Then
                Try
                    _control.BackColor = _back
                Catch ex As ArgumentException
                    ' A control that cannot show a see-through colour (a form) keeps its own.
                End Try
            End If
            If _options.UseTextOptions Then
                Dim h = If(_textOptions.HAlignment = HorzAlignment.Center, 1, If(_textOptions.HAlignment = HorzAlignment.Far, 2, 0))
                Dim v = If(_textOptions.VAlignment = VertAlignment.Center, 1, 0)
                ' Alignment reaches only text boxes, spinners, labels and buttons in this stub;
                ' any other control keeps its own alignment.
                If TypeOf _control Is TextBox Then
                    DirectCast(_control, TextBox).TextAlign = CType(h, HorizontalAlignment)
                ElseIf TypeOf _control Is NumericUpDown Then
                    DirectCast(_control, NumericUpDown).TextAlign = CType(h, HorizontalAlignment)
                Else
                    ' ContentAlignment: one bit per column (1, 2, 4) shifted 4 bits per row.
                    Dim a = CType((1 << h) << (4 * v), ContentAlignment)
                    If TypeOf _control Is Label Then DirectCast(_control, Label).TextAlign = a
                    If TypeOf _control Is ButtonBase Then DirectCast(_control, ButtonBase).TextAlign = a
                End If
            End If
        End Sub
    End Class
End Namespace

Namespace DevExpress.LookAndFeel
    ''' <summary>Look-and-feel (skin) settings; the skin name is kept, controls draw as WinForms does.</summary>
    Public Class UserLookAndFeel
        Private Shared ReadOnly _default As New UserLookAndFeel With {.ActiveSkinName = "Default"}
        Public Shared ReadOnly Property [Default] As UserLookAndFeel
            Get
                Return _default
            End Get
        End Property
        Public Property ActiveSkinName As String
        Public Property UseDefaultLookAndFeel As Boolean = True
    End Class
End Namespace

Namespace DevExpress.XtraTab
    ''' <summary>Tab control.</summary>
    Public Class XtraTabControl
        Inherits TabControl
    End Class
End Namespace
