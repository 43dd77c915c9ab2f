' Stand-in for DevExpress.XtraBars (bar manager, menu items, item links, pop-up menu), written
' from 024's calls, over WinForms tool strips: the main menu is a MenuStrip on the manager's form,
' a pop-up menu a ContextMenuStrip, each item link a ToolStripMenuItem that raises ItemClick.
Imports System.ComponentModel
Imports DevExpress.XtraEditors.Controls

Namespace DevExpress.XtraBars

    Public Enum BarItemVisibility
        Always
        Never
    End Enum

    Public Delegate Sub ItemClickEventHandler(sender As Object, e As ItemClickEventArgs)

    Public Class ItemClickEventArgs
        Inherits EventArgs
        Private ReadOnly _item As BarItem
        ''' <summary>The clicked item, through the menu link it was clicked in.</summary>
        Public Sub New(item As BarItem, link As BarItemLink)
            ' The link is dropped in this stub, so a handler cannot tell which menu the click came
            ' from; the DevExpress event arguments also carry the link.
            _item = item
        End Sub
        Public ReadOnly Property Item As BarItem
            Get
                Return _item
            End Get
        End Property
    End Class

    ''' <summary>A menu command; every link to it shows its caption, font, shortcut and visibility.</summary>
    Public Class BarItem
        Inherits Component
        Private _caption As String = ""
        Private _visibility As BarItemVisibility = BarItemVisibility.Always
        Private _ownFont As Font
        Private _useOwnFont As Boolean
        Private _shortCut As Shortcut = Shortcut.None
        Friend ReadOnly Links As New List(Of BarItemLink)
        Public Event ItemClick As ItemClickEventHandler

        Public Property Id As Integer
        Public Property Name As String
        Public Property Tag As Object
        ''' <summary>
        ''' Border is only stored in this stub and never changes how the item draws.
        ''' </summary>
        Public Property Border As BorderStyles
        Public Property Caption As String
            Get
                Return _caption
            End Get
            Set(value As String)
                _caption = value : Refresh()
            End Set
        End Property
        Public Property Visibility As BarItemVisibility
            Get
                Return _visibility
            End Get
            Set(value As BarItemVisibility)
                _visibility = value : Refresh()
            End Set
        End Property
        Public Property OwnFont As Font
            Get
                Return _ownFont
            End Get
            Set(value As Font)
                _ownFont = value : Refresh()
            End Set
        End Property
        Public Property UseOwnFont As Boolean
            Get
                Return _useOwnFont
            End Get
            Set(value As Boolean)
                _useOwnFont = value : Refresh()
            End Set
        End Property
        Public Property ShortCut As Shortcut
            Get
                Return _shortCut
            End Get
            Set(value As Shortcut)
                _shortCut = value : Refresh()
            End Set
        End Property

        Friend Overridable Sub Refresh()
            For Each l In Links
                Dim m = l.MenuItem
                m.Text = _caption
                m.Visible = _visibility <> BarItemVisibility.Never
                If _useOwnFont AndAlso _ownFont IsNot Nothing Then m.Font = _ownFont
                m.ShortcutKeys = If(_shortCut = Shortcut.None, Keys.None, CType(_shortCut, Keys))
            Next
        End Sub

        Friend Overridable Sub OnClick(link As BarItemLink)
            RaiseEvent ItemClick(Me, New ItemClickEventArgs(Me, link))
        End Sub

        Friend Sub RemoveLinks()
            For Each l In Links.ToArray()
                l.Remove()
            Next
        End Sub
    End Class

    Public Class BarButtonItem
        Inherits BarItem
    End Class

    ''' <summary>A menu command with a check mark; a click toggles it.</summary>
    Public Class BarCheckItem
        Inherits BarItem
        Private _checked As Boolean
        Public Property Checked As Boolean
            Get
                Return _checked
            End Get
            Set(value As Boolean)
                _checked = value : Refresh()
            End Set
        End Property
        Friend Overrides Sub Refresh()
            MyBase.Refresh()
            For Each l In Links
                l.MenuItem.Checked = _checked
            Next
        End Sub
        Friend Overrides Sub OnClick(link As BarItemLink)
            Checked = Not _checked
            MyBase.OnClick(link)
        End Sub
    End Class

    ''' <summary>A sub-menu: the items linked to it drop down under it.</summary>
    Public Class BarSubItem
        Inherits BarItem
        Private _links As BarItemLinkCollection
        Public ReadOnly Property ItemLinks As BarItemLinkCollection
            Get
                If _links Is Nothing Then _links = New BarItemLinkCollection(Function() SubMenuItems())
                Return _links
            End Get
        End Property
        Public Function AddItem(item As BarItem) As BarItemLink
            Return ItemLinks.Add(item)
        End Function
        ' Children linked before this sub-menu was itself shown move under its first link.
        Friend Overrides Sub Refresh()
            MyBase.Refresh()
            If Links.Count = 0 OrElse _links Is Nothing Then Return
            For Each child In _links.All
                If child.MenuItem.Owner Is Nothing Then Links(0).MenuItem.DropDownItems.Add(child.MenuItem)
            Next
        End Sub
        ' Every link of this sub-menu shows the same children: they are built into the first link.
        Private Function SubMenuItems() As ToolStripItemCollection
            If Links.Count = 0 Then Return Nothing
            Return Links(0).MenuItem.DropDownItems
        End Function
    End Class

    ''' <summary>One place where an item shows in a menu.</summary>
    Public Class BarItemLink
        Private ReadOnly _item As BarItem
        Private ReadOnly _owner As BarItemLinkCollection
        Private _separator As ToolStripSeparator
        Friend ReadOnly MenuItem As New ToolStripMenuItem
        Friend Sub New(owner As BarItemLinkCollection, item As BarItem)
            _owner = owner
            _item = item
            AddHandler MenuItem.Click, Sub() _item.OnClick(Me)
        End Sub
        ''' <summary>True puts a separator line before this link.</summary>
        Public Property BeginGroup As Boolean
            Get
                Return _separator IsNot Nothing
            End Get
            Set(value As Boolean)
                Dim target = MenuItem.Owner
                ' In this stub a separator can only go in once the link's menu item sits in a
                ' strip, so setting BeginGroup to True before that does nothing and leaves it
                ' False; DevExpress starts the group wherever the link is shown.
                If value AndAlso _separator Is Nothing AndAlso target IsNot Nothing Then
                    _separator = New ToolStripSeparator
                    target.Items.Insert(target.Items.IndexOf(MenuItem), _separator)
                ElseIf Not value AndAlso _separator IsNot Nothing Then
                    _separator.Dispose()
                    _separator = Nothing
                End If
            End Set
        End Property
        Public Sub Focus()
            MenuItem.Select()
        End Sub
        Friend Sub Remove()
            _owner.RemoveLink(Me)
        End Sub
        Friend Sub Detach()
            _item.Links.Remove(Me)
            If _separator IsNot Nothing Then _separator.Dispose()
            If MenuItem.Owner IsNot Nothing Then MenuItem.Owner.Items.Remove(MenuItem)
        End Sub
    End Class

    ''' <summary>The links of a menu, shown in the menu's tool strip items.</summary>
    Public Class BarItemLinkCollection
        Private ReadOnly _links As New List(Of BarItemLink)
        Private ReadOnly _target As Func(Of ToolStripItemCollection)
        Friend Sub New(target As Func(Of ToolStripItemCollection))
            _target = target
        End Sub
        Public ReadOnly Property Count As Integer
            Get
                Return _links.Count
            End Get
        End Property
        Friend ReadOnly Property All As List(Of BarItemLink)
            Get
                Return _links
            End Get
        End Property
        Default Public ReadOnly Property Item(index As Integer) As BarItemLink
            Get
                Return _links(index)
            End Get
        End Property
        Public Function Add(item As BarItem) As BarItemLink
            Dim l As New BarItemLink(Me, item)
            _links.Add(l)
            item.Links.Add(l)
            Dim t = _target()
            If t IsNot Nothing Then t.Add(l.MenuItem)
            item.Refresh()
            Return l
        End Function
        Public Sub Clear()
            For Each l In _links.ToArray()
                RemoveLink(l)
            Next
        End Sub
        Friend Sub RemoveLink(l As BarItemLink)
            _links.Remove(l)
            l.Detach()
        End Sub
    End Class

    ''' <summary>The main menu bar: a MenuStrip on the bar manager's form.</summary>
    Public Class Bar
        Friend ReadOnly Strip As New MenuStrip
        Private ReadOnly _links As BarItemLinkCollection
        Friend Sub New()
            _links = New BarItemLinkCollection(Function() Strip.Items)
        End Sub
        Public Function AddItem(item As BarItem) As BarItemLink
            Return _links.Add(item)
        End Function
    End Class

    ''' <summary>The manager's items; removing an item takes it out of every menu.</summary>
    Public Class BarManagerItems
        Inherits Collections.ObjectModel.Collection(Of BarItem)
        Public Sub AddRange(items As BarItem())
            For Each i In items
                Add(i)
            Next
        End Sub
        Public Function FindById(id As Integer) As BarItem
            For Each i In Me
                If i.Id = id Then Return i
            Next
            Return Nothing
        End Function
        Protected Overrides Sub RemoveItem(index As Integer)
            Me(index).RemoveLinks()
            MyBase.RemoveItem(index)
        End Sub
        Protected Overrides Sub ClearItems()
            For Each i In Me
                i.RemoveLinks()
            Next
            MyBase.ClearItems()
        End Sub
    End Class

    ''' <summary>Holds the bar items of a form and its main menu.</summary>
    Public Class BarManager
        Inherits Component
        Implements ISupportInitialize
        Private ReadOnly _items As New BarManagerItems
        Private ReadOnly _dockControls As New List(Of BarDockControl)
        Private _form As Control
        Private _mainMenu As Bar
        Public Sub New()
        End Sub
        Public Sub New(container As IContainer)
            container.Add(Me)
        End Sub
        Public ReadOnly Property Items As BarManagerItems
            Get
                Return _items
            End Get
        End Property
        ''' <summary>
        ''' The dock controls are only kept in this list in this stub; they are never placed on the
        ''' form, and the main menu docks to the form's top edge itself.
        ''' </summary>
        Public ReadOnly Property DockControls As List(Of BarDockControl)
            Get
                Return _dockControls
            End Get
        End Property
        ''' <summary>
        ''' MaxItemId is only stored in this stub; nothing reads it or assigns item ids from it.
        ''' </summary>
        Public Property MaxItemId As Integer
        Public Property Form As Control
            Get
                Return _form
            End Get
            Set(value As Control)
                _form = value
                AttachMenu()
            End Set
        End Property
        Public ReadOnly Property MainMenu As Bar
            Get
                If _mainMenu Is Nothing Then
                    _mainMenu = New Bar
                    AttachMenu()
                End If
                Return _mainMenu
            End Get
        End Property
        Private Sub AttachMenu()
            If _form Is Nothing OrElse _mainMenu Is Nothing Then Return
            _mainMenu.Strip.Dock = DockStyle.Top
            _form.Controls.Add(_mainMenu.Strip)
            Dim f = TryCast(_form, System.Windows.Forms.Form)
            If f IsNot Nothing Then f.MainMenuStrip = _mainMenu.Strip
        End Sub
        ''' <summary>
        ''' Both calls do nothing in this stub, so the menu attaches as soon as both Form and
        ''' MainMenu exist, not when EndInit is called.
        ''' </summary>
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    ''' <summary>A form edge where bars dock.</summary>
    Public Class BarDockControl
        Inherits Control
    End Class

    ''' <summary>A designer entry naming an item a pop-up menu links to.</summary>
    Public Class LinkPersistInfo
        Friend ReadOnly Item As BarItem
        Public Sub New(item As BarItem)
            Me.Item = item
        End Sub
    End Class

    Public Class LinkPersistInfoCollection
        Private ReadOnly _menu As PopupMenu
        Friend Sub New(menu As PopupMenu)
            _menu = menu
        End Sub
        Public Sub AddRange(infos As LinkPersistInfo())
            For Each i In infos
                _menu.ItemLinks.Add(i.Item)
            Next
        End Sub
    End Class

    ''' <summary>A context menu of bar items.</summary>
    Public Class PopupMenu
        Inherits Component
        Implements ISupportInitialize
        Private ReadOnly _strip As New ContextMenuStrip
        Private ReadOnly _links As BarItemLinkCollection
        Private ReadOnly _persist As LinkPersistInfoCollection
        Public Event CloseUp As EventHandler
        Public Sub New()
            _links = New BarItemLinkCollection(Function() _strip.Items)
            _persist = New LinkPersistInfoCollection(Me)
            AddHandler _strip.Closed, Sub() RaiseEvent CloseUp(Me, EventArgs.Empty)
        End Sub
        Public Sub New(container As IContainer)
            Me.New()
            container.Add(Me)
        End Sub
        Public Property Name As String
        ''' <summary>
        ''' Manager is only stored in this stub; the menu builds and shows its own context strip
        ''' without it.
        ''' </summary>
        Public Property Manager As BarManager
        Public ReadOnly Property ItemLinks As BarItemLinkCollection
            Get
                Return _links
            End Get
        End Property
        Public ReadOnly Property LinksPersistInfo As LinkPersistInfoCollection
            Get
                Return _persist
            End Get
        End Property
        Public ReadOnly Property Opened As Boolean
            Get
                Return _strip.Visible
            End Get
        End Property
        ''' <summary>Shows the menu at a screen point.</summary>
        Public Sub ShowPopup(p As Point)
            _strip.Show(p)
        End Sub
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

End Namespace
