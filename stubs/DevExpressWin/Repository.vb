' Stand-in for DevExpress.XtraEditors.Repository (the editors' Properties objects) and
' DevExpress.XtraEditors.Controls (editor buttons and styles), written from 024's calls. Each
' Properties object works on the WinForms control it belongs to.
Imports System.ComponentModel
Imports DevExpress.Utils
Imports DevExpress.XtraEditors.Controls

Namespace DevExpress.XtraEditors.Controls
    ''' <summary>
    ''' The kind argument is ignored in this stub, and the button keeps no state; in DevExpress this
    ''' constructor sets the button's Kind, such as the combo drop-down arrow.
    ''' </summary>
    Public Enum ButtonPredefines
        Combo
    End Enum
    Public Enum TextEditStyles
        Standard
        DisableTextEditor
    End Enum
    Public Enum BorderStyles
        [Default]
    End Enum

    ''' <summary>A button of an editor: the drop-down arrow of a combo box, the arrows of a spinner (the control's own).</summary>
    Public Class EditorButton
        Public Sub New()
        End Sub
        Public Sub New(kind As ButtonPredefines)
        End Sub
    End Class
End Namespace

Namespace DevExpress.XtraEditors.Repository

    ''' <summary>Properties shared by every editor: appearance, buttons, ISupportInitialize.</summary>
    Public Class RepositoryItem
        Implements ISupportInitialize
        Protected ReadOnly Owner As Control
        Private ReadOnly _appearance As AppearanceObject
        Private ReadOnly _buttons As New List(Of EditorButton)
        Friend Sub New(owner As Control)
            Me.Owner = owner
            _appearance = New AppearanceObject(owner)
        End Sub
        Public ReadOnly Property Appearance As AppearanceObject
            Get
                Return _appearance
            End Get
        End Property
        ''' <summary>
        ''' Buttons is a plain list here, so adding or removing buttons changes nothing on the
        ''' control; in DevExpress the editor's buttons collection decides which buttons the editor
        ''' draws.
        ''' </summary>
        Public ReadOnly Property Buttons As List(Of EditorButton)
            Get
                Return _buttons
            End Get
        End Property
        ''' <summary>
        ''' Both calls do nothing in this stub, so every property set reaches the control at once;
        ''' DevExpress holds back updates between BeginInit and EndInit.
        ''' </summary>
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    ''' <summary>Edit mask (e.g. "N00": whole numbers) and display format.</summary>
    Public Class MaskProperties
        ''' <summary>
        ''' The mask is only stored in this stub, so the control accepts any typing; in DevExpress
        ''' an EditMask such as "N00" limits what the user can enter.
        ''' </summary>
        Public Property EditMask As String
    End Class
    Public Class FormatInfo
        ''' <summary>
        ''' FormatType is only stored in this stub and never changes how the value is shown.
        ''' </summary>
        Public Property FormatType As FormatType
    End Class

    Public Class RepositoryItemTextEdit
        Inherits RepositoryItem
        Private ReadOnly _mask As New MaskProperties
        Private ReadOnly _format As New FormatInfo
        Friend Sub New(owner As Control)
            MyBase.New(owner)
        End Sub
        Public ReadOnly Property Mask As MaskProperties
            Get
                Return _mask
            End Get
        End Property
        Public ReadOnly Property EditFormat As FormatInfo
            Get
                Return _format
            End Get
        End Property
        Public Property [ReadOnly] As Boolean
            Get
                Dim t = TryCast(Owner, TextBoxBase)
                Return t IsNot Nothing AndAlso t.ReadOnly
            End Get
            Set(value As Boolean)
                Dim t = TryCast(Owner, TextBoxBase)
                ' On a control that is not a text box, such as a combo box, read-only here
                ' disables the whole control; a DevExpress editor set to ReadOnly stays enabled
                ' and can still take focus.
                If t IsNot Nothing Then t.ReadOnly = value Else Owner.Enabled = Not value
            End Set
        End Property
    End Class

    ''' <summary>Combo box properties: the items list, and DisableTextEditor for a pick-only list.</summary>
    Public Class RepositoryItemComboBox
        Inherits RepositoryItemTextEdit
        Private _highlight As HighlightStyle
        Friend Sub New(owner As ComboBox)
            MyBase.New(owner)
        End Sub
        Private ReadOnly Property Combo As ComboBox
            Get
                Return DirectCast(Owner, ComboBox)
            End Get
        End Property
        Public ReadOnly Property Items As ComboBox.ObjectCollection
            Get
                Return Combo.Items
            End Get
        End Property
        Public Property TextEditStyle As TextEditStyles
            Get
                Return If(Combo.DropDownStyle = ComboBoxStyle.DropDownList, TextEditStyles.DisableTextEditor, TextEditStyles.Standard)
            End Get
            Set(value As TextEditStyles)
                Combo.DropDownStyle = If(value = TextEditStyles.DisableTextEditor, ComboBoxStyle.DropDownList, ComboBoxStyle.DropDown)
            End Set
        End Property
        ''' <summary>Typing completes the text from the items.</summary>
        Public Property AutoComplete As Boolean
            Get
                Return Combo.AutoCompleteMode <> AutoCompleteMode.None
            End Get
            Set(value As Boolean)
                Combo.AutoCompleteSource = AutoCompleteSource.ListItems
                Combo.AutoCompleteMode = If(value, AutoCompleteMode.Append, AutoCompleteMode.None)
            End Set
        End Property
        ''' <summary>
        ''' The highlight style is only stored in this stub and never changes how the list draws.
        ''' </summary>
        Public Property HighlightedItemStyle As HighlightStyle
            Get
                Return _highlight
            End Get
            Set(value As HighlightStyle)
                _highlight = value
            End Set
        End Property
    End Class

    ''' <summary>A column of a look-up's list; width 0 hides it.</summary>
    Public Class LookUpColumnInfo
        ''' <summary>
        ''' The width is only stored in this stub: the plain combo box shows just the DisplayMember,
        ''' so no column is shown or hidden, unlike a DevExpress look-up with its column list.
        ''' </summary>
        Public Property Width As Integer = 100
    End Class

    ''' <summary>Look-up properties: the bound list (DataSource, DisplayMember, ValueMember) and its rows.</summary>
    Public Class RepositoryItemLookUpEdit
        Inherits RepositoryItemComboBox
        Private ReadOnly _columns As New Dictionary(Of String, LookUpColumnInfo)(StringComparer.OrdinalIgnoreCase)
        Friend Sub New(owner As ComboBox)
            MyBase.New(owner)
        End Sub
        Private ReadOnly Property Combo As ComboBox
            Get
                Return DirectCast(Owner, ComboBox)
            End Get
        End Property
        Public Property DataSource As Object
            Get
                Return Combo.DataSource
            End Get
            Set(value As Object)
                Combo.DataSource = value
                Combo.SelectedIndex = -1
            End Set
        End Property
        Public Property DisplayMember As String
            Get
                Return Combo.DisplayMember
            End Get
            Set(value As String)
                Combo.DisplayMember = value
            End Set
        End Property
        Public Property ValueMember As String
            Get
                Return Combo.ValueMember
            End Get
            Set(value As String)
                Combo.ValueMember = value
            End Set
        End Property
        ''' <summary>The list's columns by field name (created on first use).</summary>
        Public ReadOnly Property Columns(fieldName As String) As LookUpColumnInfo
            Get
                Dim c As LookUpColumnInfo = Nothing
                If Not _columns.TryGetValue(fieldName, c) Then
                    c = New LookUpColumnInfo
                    _columns(fieldName) = c
                End If
                Return c
            End Get
        End Property
        ''' <summary>The data source row (a DataRowView for tables) whose ValueMember equals key, or Nothing.</summary>
        Public Function GetDataSourceRowByKeyValue(key As Object) As Object
            For Each item As Object In Combo.Items
                Dim v = Combo.GetItemText(item)
                If Not String.IsNullOrEmpty(Combo.ValueMember) Then
                    Dim p = TypeDescriptor.GetProperties(item).Find(Combo.ValueMember, True)
                    If p IsNot Nothing Then
                        Dim kv = p.GetValue(item)
                        If Object.Equals(kv, key) OrElse (kv IsNot Nothing AndAlso key IsNot Nothing AndAlso kv.ToString() = key.ToString()) Then Return item
                        Continue For
                    End If
                End If
                If key IsNot Nothing AndAlso v = key.ToString() Then Return item
            Next
            Return Nothing
        End Function
    End Class

    ''' <summary>Spinner properties: bounds and whether decimals are allowed.</summary>
    Public Class RepositoryItemSpinEdit
        Inherits RepositoryItemTextEdit
        Friend Sub New(owner As NumericUpDown)
            MyBase.New(owner)
        End Sub
        Private ReadOnly Property Spin As NumericUpDown
            Get
                Return DirectCast(Owner, NumericUpDown)
            End Get
        End Property
        Public Property MinValue As Decimal
            Get
                Return Spin.Minimum
            End Get
            Set(value As Decimal)
                Spin.Minimum = value
            End Set
        End Property
        Public Property MaxValue As Decimal
            Get
                Return Spin.Maximum
            End Get
            Set(value As Decimal)
                Spin.Maximum = value
            End Set
        End Property
        Public Property IsFloatValue As Boolean
            Get
                Return Spin.DecimalPlaces > 0
            End Get
            Set(value As Boolean)
                ' The spinner's decimal places come only from this flag in this stub (two for
                ' True, none for False), because Mask and EditFormat are not applied.
                Spin.DecimalPlaces = If(value, 2, 0)
            End Set
        End Property
    End Class

    Public Class RepositoryItemCheckEdit
        Inherits RepositoryItem
        Friend Sub New(owner As CheckBox)
            MyBase.New(owner)
        End Sub
        Public Property Caption As String
            Get
                Return Owner.Text
            End Get
            Set(value As String)
                Owner.Text = value
            End Set
        End Property
    End Class

End Namespace
