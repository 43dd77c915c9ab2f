' Stand-in for DevExpress.XtraEditors (WinForms): the message box, form, button, label, group and
' panel controls and the editors 024 uses, written from 024's calls, over the WinForms controls.
Imports System.ComponentModel
Imports DevExpress.Utils
Imports DevExpress.XtraEditors.Repository

Namespace DevExpress.XtraEditors

    ''' <summary>Message box: shows a WinForms MessageBox and returns the user's answer.</summary>
    Public Class XtraMessageBox
        ''' <summary>
        ''' Every overload passes its arguments straight to the WinForms MessageBox.Show, so the
        ''' user sees the plain system dialog, not the skinned dialog that DevExpress's
        ''' XtraMessageBox draws.
        ''' </summary>
        Public Shared Function Show(text As String) As DialogResult
            Return MessageBox.Show(text)
        End Function
        Public Shared Function Show(text As String, caption As String) As DialogResult
            Return MessageBox.Show(text, caption)
        End Function
        Public Shared Function Show(text As String, caption As String, buttons As MessageBoxButtons) As DialogResult
            Return MessageBox.Show(text, caption, buttons)
        End Function
        Public Shared Function Show(text As String, caption As String, buttons As MessageBoxButtons, icon As MessageBoxIcon) As DialogResult
            Return MessageBox.Show(text, caption, buttons, icon)
        End Function
        Public Shared Function Show(text As String, caption As String, buttons As MessageBoxButtons, icon As MessageBoxIcon, defaultButton As MessageBoxDefaultButton) As DialogResult
            Return MessageBox.Show(text, caption, buttons, icon, defaultButton)
        End Function
        Public Shared Function Show(owner As IWin32Window, text As String) As DialogResult
            Return MessageBox.Show(owner, text)
        End Function
        Public Shared Function Show(owner As IWin32Window, text As String, caption As String) As DialogResult
            Return MessageBox.Show(owner, text, caption)
        End Function
        Public Shared Function Show(owner As IWin32Window, text As String, caption As String, buttons As MessageBoxButtons) As DialogResult
            Return MessageBox.Show(owner, text, caption, buttons)
        End Function
        Public Shared Function Show(owner As IWin32Window, text As String, caption As String, buttons As MessageBoxButtons, icon As MessageBoxIcon) As DialogResult
            Return MessageBox.Show(owner, text, caption, buttons, icon)
        End Function
        Public Shared Function Show(owner As IWin32Window, text As String, caption As String, buttons As MessageBoxButtons, icon As MessageBoxIcon, defaultButton As MessageBoxDefaultButton) As DialogResult
            Return MessageBox.Show(owner, text, caption, buttons, icon, defaultButton)
        End Function
    End Class

    ''' <summary>Form with an Appearance (font, colours) and a look-and-feel setting.</summary>
    Public Class XtraForm
        Inherits Form
        Private ReadOnly _appearance As New AppearanceObject(Me)
        Private ReadOnly _lookAndFeel As New LookAndFeel.UserLookAndFeel()
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public ReadOnly Property Appearance As AppearanceObject
            Get
                Return _appearance
            End Get
        End Property
        Public ReadOnly Property LookAndFeel As LookAndFeel.UserLookAndFeel
            Get
                Return _lookAndFeel
            End Get
        End Property
    End Class

    Public Class SimpleButton
        Inherits Button
        Private ReadOnly _appearance As New AppearanceObject(Me)
        Public ReadOnly Property Appearance As AppearanceObject
            Get
                Return _appearance
            End Get
        End Property
    End Class

    Public Enum LabelAutoSizeMode
        None
        Horizontal
        Vertical
    End Enum

    ''' <summary>Label; AutoSizeMode Horizontal grows the label to its text, None keeps its size.</summary>
    Public Class LabelControl
        Inherits Label
        Private ReadOnly _appearance As New AppearanceObject(Me)
        Private _autoSizeMode As LabelAutoSizeMode = LabelAutoSizeMode.Horizontal
        Public Sub New()
            AutoSize = True
        End Sub
        Public ReadOnly Property Appearance As AppearanceObject
            Get
                Return _appearance
            End Get
        End Property
        Public Shadows Property AutoSizeMode As LabelAutoSizeMode
            Get
                Return _autoSizeMode
            End Get
            Set(value As LabelAutoSizeMode)
                _autoSizeMode = value
                ' Vertical keeps the width and lets the text wrap onto more lines.
                AutoSize = (value = LabelAutoSizeMode.Horizontal)
                If value = LabelAutoSizeMode.Vertical Then Height = Math.Max(Height, PreferredHeight)
            End Set
        End Property
    End Class

    ''' <summary>Group box whose caption font comes from AppearanceCaption; layout waits during initialisation.</summary>
    Public Class GroupControl
        Inherits GroupBox
        Implements ISupportInitialize
        Private ReadOnly _caption As New AppearanceObject(Me)
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            SuspendLayout()
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
            ResumeLayout()
        End Sub
        Public ReadOnly Property AppearanceCaption As AppearanceObject
            Get
                Return _caption
            End Get
        End Property
    End Class

    ''' <summary>Panel; layout waits during initialisation.</summary>
    Public Class PanelControl
        Inherits Panel
        Implements ISupportInitialize
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            SuspendLayout()
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
            ResumeLayout()
        End Sub
    End Class

    Public Enum HighlightStyle
        [Default]
        Standard
    End Enum

    ''' <summary>Text editor over a TextBox: EditValue is its text; Properties hold appearance, mask, read-only.</summary>
    Public Class TextEdit
        Inherits TextBox
        Private ReadOnly _properties As RepositoryItemTextEdit
        Public Sub New()
            _properties = New RepositoryItemTextEdit(Me)
        End Sub
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public ReadOnly Property Properties As RepositoryItemTextEdit
            Get
                Return _properties
            End Get
        End Property
        ''' <summary>
        ''' The getter always returns the control's Text string. Setting Nothing or DBNull stores
        ''' "", which reads back as "" rather than Nothing. In DevExpress, EditValue keeps the
        ''' object that was assigned, so a number or Nothing reads back as it was set.
        ''' </summary>
        Public Property EditValue As Object
            Get
                Return Text
            End Get
            Set(value As Object)
                Text = If(value Is Nothing OrElse IsDBNull(value), "", Convert.ToString(value))
            End Set
        End Property
    End Class

    ''' <summary>Multi-line text editor.</summary>
    Public Class MemoEdit
        Inherits TextEdit
        Public Sub New()
            Multiline = True
            ScrollBars = System.Windows.Forms.ScrollBars.Vertical
            AcceptsReturn = True
        End Sub
    End Class

    ''' <summary>Drop-down list editor over a ComboBox; Properties.Items are the ComboBox's items.</summary>
    Public Class ComboBoxEdit
        Inherits ComboBox
        Private ReadOnly _properties As RepositoryItemComboBox
        Public Sub New()
            _properties = New RepositoryItemComboBox(Me)
        End Sub
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public ReadOnly Property Properties As RepositoryItemComboBox
            Get
                Return _properties
            End Get
        End Property
    End Class

    ''' <summary>Look-up editor over a bound ComboBox: EditValue is the ValueMember value of the chosen row.</summary>
    Public Class LookUpEdit
        Inherits ComboBox
        Private ReadOnly _properties As RepositoryItemLookUpEdit
        Public Sub New()
            _properties = New RepositoryItemLookUpEdit(Me)
            AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
            AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        End Sub
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public ReadOnly Property Properties As RepositoryItemLookUpEdit
            Get
                Return _properties
            End Get
        End Property
        Public Property EditValue As Object
            Get
                If SelectedIndex < 0 Then Return Nothing
                If String.IsNullOrEmpty(ValueMember) Then Return SelectedItem
                Return SelectedValue
            End Get
            Set(value As Object)
                If value Is Nothing OrElse IsDBNull(value) OrElse (TypeOf value Is String AndAlso CStr(value) = "") Then
                    SelectedIndex = -1
                    Text = ""
                ElseIf String.IsNullOrEmpty(ValueMember) Then
                    SelectedItem = value
                Else
                    SelectedValue = value
                End If
            End Set
        End Property
        ''' <summary>Enter moves the focus on to the next control.</summary>
        Public Property EnterMoveNextControl As Boolean
        Protected Overrides Sub OnKeyDown(e As KeyEventArgs)
            MyBase.OnKeyDown(e)
            If EnterMoveNextControl AndAlso e.KeyCode = Keys.Enter AndAlso Not e.Handled Then
                Dim f = FindForm()
                If f IsNot Nothing Then f.SelectNextControl(Me, True, True, True, True)
            End If
        End Sub
    End Class

    ''' <summary>Number spinner over a NumericUpDown; EditValue is its value.</summary>
    Public Class SpinEdit
        Inherits NumericUpDown
        Private ReadOnly _properties As RepositoryItemSpinEdit
        Public Event EditValueChanged As EventHandler
        Public Sub New()
            _properties = New RepositoryItemSpinEdit(Me)
        End Sub
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public ReadOnly Property Properties As RepositoryItemSpinEdit
            Get
                Return _properties
            End Get
        End Property
        Public Property EditValue As Object
            Get
                Return Value
            End Get
            Set(v As Object)
                ' Nothing, DBNull and "" become 0, and the value is clamped to the NumericUpDown's
                ' Minimum and Maximum (0 and 100 unless changed), so 250 reads back as 100.
                ' DevExpress's SpinEdit treats MinValue and MaxValue both 0 as setting no limit.
                Dim d As Decimal = If(v Is Nothing OrElse IsDBNull(v) OrElse Convert.ToString(v) = "", 0D, Convert.ToDecimal(v))
                Value = Math.Min(Maximum, Math.Max(Minimum, d))
            End Set
        End Property
        Protected Overrides Sub OnValueChanged(e As EventArgs)
            MyBase.OnValueChanged(e)
            RaiseEvent EditValueChanged(Me, EventArgs.Empty)
        End Sub
    End Class

    ''' <summary>Check box; Properties.Caption is its text.</summary>
    Public Class CheckEdit
        Inherits CheckBox
        Private ReadOnly _properties As RepositoryItemCheckEdit
        Public Sub New()
            _properties = New RepositoryItemCheckEdit(Me)
        End Sub
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public ReadOnly Property Properties As RepositoryItemCheckEdit
            Get
                Return _properties
            End Get
        End Property
    End Class

    Public Class ListBoxControl
        Inherits ListBox
    End Class

    Public Class CheckedListBoxControl
        Inherits CheckedListBox
    End Class

End Namespace
