' Keeps application-wide form references in shared fields and supplies an owner-drawn menu item
' painted with gradient brushes. MyForms only holds the references; other code assigns and reads
' them. Every MyMenuItem constructor turns on OwnerDraw, so Windows Forms calls OnMeasureItem to
' size the item and then OnDrawItem to paint it. Every constructor also calls MenuDefultSettings,
' which rewrites the shared gradient colors that all items draw with. Errors raised while
' measuring, drawing or applying defaults are shown in a DevExpress message box instead of being
' thrown.
Imports DevExpress.XtraEditors
Imports Fennoren.Win.Shopaid.Util
Imports Fennoren.Win.Shopaid
Imports Fennoren.win.Print
Imports Fennoren.Win.ShopaidExceptions
Imports Fennoren.win.DShopaid.PrintSettings
''' <summary>
''' Each field starts as Nothing and nothing in this class assigns one, so code that reads a field
''' must check it for Nothing first.
''' </summary>
Public Class MyForms
    '-------------------------------------------------------------------------------------------------------
    ' Shared class variable for Spread list form
    '-------------------------------------------------------------------------------------------------------
    Public Shared FSpreadList As SpreadList

    '-------------------------------------------------------------------------------------------------------
    ' Shared class variable for MDI Mainform
    '-------------------------------------------------------------------------------------------------------
    Public Shared FMDIForm As XtraForm

    '-------------------------------------------------------------------------------------------------------
    ' Shared class variable for display form
    '-------------------------------------------------------------------------------------------------------
    Public Shared FFrmdisplay As FrmDisplay

    '-------------------------------------------------------------------------------------------------------
    ' Shared class variable for re-Backup form
    '-------------------------------------------------------------------------------------------------------
    Public Shared FBackupDb As BackupDB

    '-------------------------------------------------------------------------------------------------------
    ' Shared class variable for user authentication form
    '-------------------------------------------------------------------------------------------------------
    Public Shared FUserAuthentication As frmUserAuthentication

    '-------------------------------------------------------------------------------------------------------
    ' Shared class variable for registration form
    '-------------------------------------------------------------------------------------------------------
    Public Shared FReg As Registration

    '-------------------------------------------------------------------------------------------------------
    ' Shared class variable for shortcut help
    '-------------------------------------------------------------------------------------------------------
    Public Shared FShortCutHelp As ShortcutHelp

    '-------------------------------------------------------------------------------------------------------
    ' Shared class variable for quick search
    '-------------------------------------------------------------------------------------------------------
    Public Shared FSearchIndex As FrmSearchIndex

    '-------------------------------------------------------------------------------------------------------
    ' Shared class variable for popup of selected columns
    '-------------------------------------------------------------------------------------------------------
    Public Shared FColPopUp As FrmColPopUp
End Class


''' <summary>
''' A menu item that paints itself: the shared GradientColor pairs choose the brushes, and the Font
''' field drives both measuring and drawing.
''' </summary>
Public Class MyMenuItem
    Inherits MenuItem
    Public MyIcon As Icon 'Set By the user
    Public Structure GradientColor
        Public FirstColor As Color
        Public SecondColor As Color
    End Structure
    ''' <summary>
    ''' These fields are shared, so every item is drawn with the same colors, and a change made
    ''' through the shared properties reaches items already created on their next paint.
    ''' </summary>
    Private Shared m_MenuBackgroundColor As GradientColor
    Private Shared m_MenuFocusColor As GradientColor
    Private Shared m_MenuTextColor As GradientColor
    Private Shared m_MenuTextFocusColor As GradientColor
    Private Shared m_MenuSeparatorColor As GradientColor
    ''' <summary>
    ''' This public field is assigned in MenuDefultSettings and is read by both OnMeasureItem and
    ''' OnDrawItem, so the item's size and its drawn text use the same font.
    ''' </summary>
    Public Font As Font
    Public DevExMessageBox As XtraMessageBox
    ''' <summary>
    ''' IIf evaluates both branches and returns Object, which is converted to String here. A
    ''' PackageId of 1 or 6 selects the first caption, and any other value selects the second.
    ''' </summary>
    Public msgheader As String = IIf(PackageId = 1 Or PackageId = 6, "Shopaid.Net-DE", "Shopaid.Net-RE")

    ''' <summary>
    ''' Every constructor sets OwnerDraw to True. Without it, Windows Forms would not call the
    ''' measure and draw overrides below.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        Me.OwnerDraw = True
        Call MenuDefultSettings()
    End Sub

    Public Sub New(ByVal Text As String)
        MyBase.New(Text)
        Me.OwnerDraw = True
        Call MenuDefultSettings()
    End Sub

    ''' <summary>
    ''' This is the only constructor that stores an icon in MyIcon.
    ''' </summary>
    Public Sub New(ByVal Text As String, ByVal EventHandler As System.EventHandler, ByVal ShortCut As Shortcut, ByVal Icon As Icon)
        MyBase.New(Text, EventHandler, ShortCut)
        Me.OwnerDraw = True
        MyIcon = Icon
        Call MenuDefultSettings()
    End Sub

    Public Sub New(ByVal Text As String, ByVal EventHandler As System.EventHandler, ByVal ShortCut As Shortcut)
        MyBase.New(Text, EventHandler, ShortCut)
        Me.OwnerDraw = True
        Call MenuDefultSettings()
    End Sub

    Public Sub New(ByVal Text As String, ByVal EventHandler As System.EventHandler)
        MyBase.New(Text, EventHandler)
        Me.OwnerDraw = True
        Call MenuDefultSettings()
    End Sub

    ''' <summary>
    ''' Sets the item's size before it is drawn. A "-" separator is half the font height, so a
    ''' height of 15 gives CInt(7.5) = 8, because of banker's rounding. Other items are the font
    ''' height plus 1, which gives 16. The width is the measured text width plus 15, so text
    ''' measuring 80.4 gives 80 + 15 = 95.
    ''' </summary>
    Protected Overrides Sub OnMeasureItem(ByVal e As System.Windows.Forms.MeasureItemEventArgs)
        MyBase.OnMeasureItem(e)

        Dim shortcutstringformat As New StringFormat
        Try
            ' The hotkey prefix and tab stops are set the same way as in OnDrawItem. The measured
            ' width therefore matches the text that is drawn, including "&" underlines and text
            ' placed after a tab.
            shortcutstringformat.HotkeyPrefix = Drawing.Text.HotkeyPrefix.Show
            shortcutstringformat.SetTabStops(50.0F, New Single() {0.0F})
            If Me.Text = "-" Then
                e.ItemHeight = CInt(Me.Font.Height / 2)
            Else
                e.ItemHeight = Me.Font.Height + 1
            End If
            ' The 1000-pixel layout width stops normal menu captions from wrapping during
            ' measurement.
            e.ItemWidth = CInt(e.Graphics.MeasureString(Me.Text, Me.Font, 1000, shortcutstringformat).Width) + 15
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show(FormatErrorMessage(ex, ErrorMsgFormat.Detailed), msgheader, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Information)
        Finally
            shortcutstringformat.Dispose()
        End Try
    End Sub

    Protected Overrides Sub OnDrawItem(ByVal e As System.Windows.Forms.DrawItemEventArgs)
        MyBase.OnDrawItem(e)

        Dim shortcutstringformat As New StringFormat
        ' The gradient area ignores e.Bounds.Y and starts at x = -20. Because the gradients are
        ' horizontal, each item gets the same left-to-right color run wherever it sits in the
        ' menu.
        Dim AreaRect As New Rectangle(-20, -20, e.Bounds.Width + 20, 270)
        ' The separator bar is inset 3 pixels on every side and is 2 pixels tall.
        Dim separatorRect As New Rectangle(e.Bounds.X + 3, e.Bounds.Y + 3, e.Bounds.Width - 6, 2)
        Dim mnurect As New Rectangle(0, e.Bounds.Y, e.Bounds.Width, e.Bounds.Height)
        Try
            ' An angle of 0 makes each gradient run horizontally across its rectangle. The focus
            ' background follows the item's own row.
            Dim MenuBGFocus As Brush = New System.Drawing.Drawing2D.LinearGradientBrush(mnurect, m_MenuFocusColor.FirstColor, m_MenuFocusColor.SecondColor, 0.0F, True)
            Dim MnuTextFocus As Brush = New Drawing2D.LinearGradientBrush(AreaRect, m_MenuTextFocusColor.FirstColor, m_MenuTextFocusColor.SecondColor, 0.0F, True)
            Dim MenuBG As Brush = New System.Drawing.Drawing2D.LinearGradientBrush(AreaRect, m_MenuBackgroundColor.FirstColor, m_MenuBackgroundColor.SecondColor, 0.0F, True)
            Dim MnuText As Brush = New System.Drawing.Drawing2D.LinearGradientBrush(AreaRect, m_MenuTextColor.FirstColor, m_MenuTextColor.SecondColor, 0.0F, True)
            MnuTextFocus.Dispose()
            MnuTextFocus = New System.Drawing.Drawing2D.LinearGradientBrush(AreaRect, m_MenuTextFocusColor.FirstColor, m_MenuTextFocusColor.SecondColor, 0.0F, True)
            ' The separator brush is the only one set at a 30-degree angle, which slants its
            ' gradient across the thin bar.
            Dim brushSeparatorBackground As Brush = New System.Drawing.Drawing2D.LinearGradientBrush(separatorRect, m_MenuSeparatorColor.FirstColor, m_MenuSeparatorColor.SecondColor, 30.0F)

            shortcutstringformat.HotkeyPrefix = Drawing.Text.HotkeyPrefix.Show
            shortcutstringformat.SetTabStops(50.0F, New Single() {0.0F})

            ' Items whose state includes the Selected flag take the highlighted branch, and
            ' separators always go there so they are drawn as ellipses.
            If ((e.State And DrawItemState.Selected) = DrawItemState.Selected) Or Me.Text = "-" Then
                ' Separators come here even when they are not selected, so a separator never shows
                ' a highlight.
                If Me.Text <> "-" Then
                    e.Graphics.FillRectangle(MenuBGFocus, e.Bounds)
                    ' Selected text is drawn 2 pixels higher than unselected text, and both are
                    ' indented 10 pixels from the left edge.
                    e.Graphics.DrawString(Me.Text, Me.Font, MnuTextFocus, CType(e.Bounds.Left + (10), Single), CType(e.Bounds.Top - 2, Single), shortcutstringformat)
                Else
                    e.Graphics.FillRectangle(MenuBG, e.Bounds)
                    ' The gray ellipse is drawn 1 pixel lower first and the gradient ellipse on
                    ' top, so the gray shows as a shadow under the bar. Swapping the order would
                    ' hide the gradient.
                    e.Graphics.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
                    e.Graphics.FillEllipse(Brushes.Gray, separatorRect.X, separatorRect.Y + 1, separatorRect.Width, separatorRect.Height)
                    e.Graphics.FillEllipse(brushSeparatorBackground, separatorRect)
                End If

            Else
                ' Items that are not selected are drawn with the normal background and text.
                e.Graphics.FillRectangle(MenuBG, e.Bounds)
                e.Graphics.DrawString(Me.Text, Me.Font, MnuText, CType(e.Bounds.Left + 10, [Single]), CType(e.Bounds.Top, [Single]), shortcutstringformat)
            End If

            ' Each GDI+ brush holds an unmanaged handle, and a new set is created on every paint.
            ' Disposing them here stops the handles from piling up while the menu is redrawn.
            MenuBGFocus.Dispose()
            MnuTextFocus.Dispose()
            MenuBG.Dispose()
            MnuText.Dispose()
            brushSeparatorBackground.Dispose()

        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show(FormatErrorMessage(ex, ErrorMsgFormat.Detailed), msgheader, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Information)
        Finally
            shortcutstringformat.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' This runs from every constructor. Because the color fields are shared, creating any new item
    ''' resets colors assigned earlier through the properties back to these defaults. The font, by
    ''' contrast, is a new object for each item.
    ''' </summary>
    Private Sub MenuDefultSettings()
        Try
            'Background
            m_MenuBackgroundColor.FirstColor = SystemColors.Desktop ''Change the color to what you want 
            m_MenuBackgroundColor.SecondColor = Color.Snow
            'Menu focus color
            m_MenuFocusColor.FirstColor = System.Drawing.Color.White ''Change the color to what you want 
            m_MenuFocusColor.SecondColor = System.Drawing.SystemColors.Desktop
            'Normal Menu Text color
            m_MenuTextColor.FirstColor = Color.White
            m_MenuTextColor.SecondColor = Color.White
            'When menu is focused,the text color
            m_MenuTextFocusColor.FirstColor = Color.White
            m_MenuTextFocusColor.SecondColor = Color.White
            'The Separator color
            m_MenuSeparatorColor.FirstColor = Color.Wheat
            m_MenuSeparatorColor.SecondColor = Color.Orange
            'Font used in the menu title
            Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold)
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show(FormatErrorMessage(ex, ErrorMsgFormat.Detailed), msgheader, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Information)
        End Try
    End Sub

    ''' <summary>
    ''' This setter changes the background gradient for every item. The next MyMenuItem constructed
    ''' puts the default back, so assign it after the menu items are created.
    ''' </summary>
    Public Shared Property MenuBackgroundColor() As GradientColor
        Get
            Return m_MenuBackgroundColor
        End Get
        Set(ByVal value As GradientColor)
            m_MenuBackgroundColor = value
        End Set
    End Property

    Public Shared Property MenuFocusColor() As GradientColor
        Get
            Return m_MenuFocusColor
        End Get
        Set(ByVal value As GradientColor)
            m_MenuFocusColor = value
        End Set
    End Property

    Public Shared Property MenuTextColor() As GradientColor
        Get
            Return m_MenuTextColor
        End Get
        Set(ByVal value As GradientColor)
            m_MenuTextColor = value
        End Set
    End Property

    ''' <summary>
    ''' This property reads and writes the focused-text color pair, m_MenuTextFocusColor, even
    ''' though its name is spelled differently.
    ''' </summary>
    Public Shared Property MenuTextFoucsColor() As GradientColor
        Get
            Return m_MenuTextFocusColor
        End Get
        Set(ByVal value As GradientColor)
            m_MenuTextFocusColor = value
        End Set
    End Property

    ''' <summary>
    ''' The separator pair feeds the slanted gradient brush, while the shadow under the separator
    ''' stays gray whatever this property holds.
    ''' </summary>
    Public Shared Property MenuSeparatorColor() As GradientColor
        Get
            Return m_MenuSeparatorColor
        End Get
        Set(ByVal value As GradientColor)
            m_MenuSeparatorColor = value
        End Set
    End Property
End Class
