' Applies themes and skins to FarPoint spread grids, fonts to whole control trees, and gradient
' colours to the custom menu items. Spread colours come from the shared DS_ControlTheme dataset,
' which ApplySpreadColumnTheme refills for the current ThemeID and a menu group. SetSpreadTheme
' only reads that dataset, so it reflects whatever was last loaded. Both locate the "FpSpread" row
' through GetRowIndex and turn its "R,G,B" text into colours with StringToColor. The spread preset
' follows the active DevExpress skin name via SetSkin4Spread, which SetSpreadTheme runs as its
' final step. ApplyMenuTheme reads a ThemeMaster record over its own connection into the shared
' MyMenuItem colour settings.
#Region "Imports"

Imports System.Data.SqlClient
Imports DevExpress.XtraEditors
Imports Microsoft.Win32
Imports System.Drawing.Printing
Imports Fennoren.Win.Shopaid
Imports Fennoren.Win.Shopaid4Sql
Imports Fennoren.DShopaid.Data4Sql
Imports DevExpress.LookAndFeel
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports Fennoren.Win.DShopaid.Printsettings
Imports Fennoren.Win.DShopaid
Imports Fennoren.Win.DShopaid.ReportDesigner
Imports System.CodeDom.Compiler
Imports System.Web
Imports DevExpress.XtraBars
Imports System.Text.Encoding
Imports Fennoren.DShopaid.Data
Imports System.Management

Imports System.IO.Ports

Imports System.Resources

#End Region

Partial Public Class Util


#Region "Thems"

    ''' <summary>
    ''' Themes one spread: header alignment and row-header colours, alternating column colours,
    ''' vertical centring, a bold header font, skinned button cells with a double-line border, then
    ''' the skin preset. The RowIndex argument is replaced by the lookup below, so the caller's
    ''' value has no effect.
    ''' </summary>
    Public Shared Sub SetSpreadTheme(ByVal RowIndex As String, ByVal Ctrl As System.Windows.Forms.Control, ByVal IsActiveSpreadTheme As Boolean)
        Dim SheetView As FarPoint.Win.Spread.FpSpread
        Dim ComplexbordeVar As FarPoint.Win.ComplexBorder
        Dim [ctype] As FarPoint.Win.Spread.CellType.ICellType
        Dim GradientCelltyp As New GradientTextCellType
        Dim LastRowIndex As Integer
        Dim LastColIndex As Integer
        ' There is no Try here, so a control that is not an FpSpread raises an
        ' InvalidCastException to the caller.
        SheetView = CType(Ctrl, FarPoint.Win.Spread.FpSpread)
        ' Gives the position of the first "FpSpread" theme row as text, or Nothing when there is
        ' none or the dataset cannot be read. Nothing skips only the themed block; fonts, button
        ' cells and the skin still apply.
        RowIndex = GetRowIndex("FpSpread")
        SheetView.AllowUndo = False


        If RowIndex IsNot Nothing Then
            If SheetView.ActiveSheet.ColumnHeader.Visible And SheetView.ActiveSheet.ColumnHeader.RowCount > 0 Then
                SheetView.ActiveSheet.ColumnHeader.DefaultStyle.HorizontalAlignment = CellHorizontalAlignment.Center
                SheetView.ActiveSheet.ColumnHeader.DefaultStyle.VerticalAlignment = CellVerticalAlignment.General
            End If

            If SheetView.ActiveSheet.RowHeader.Visible And SheetView.ActiveSheet.RowHeader.ColumnCount > 0 Then
                SheetView.ActiveSheet.RowHeader.Columns(0).HorizontalAlignment = CellHorizontalAlignment.General
                SheetView.ActiveSheet.RowHeader.Columns(0).VerticalAlignment = CellVerticalAlignment.General
                ' Only one of the two colours changes: a non-black row header gets black text,
                ' while a black one keeps its text colour and gets a white background.
                If SheetView.ActiveSheet.RowHeader.Columns(0).BackColor <> Drawing.Color.Black Then
                    SheetView.ActiveSheet.RowHeader.Columns(0).ForeColor = Drawing.Color.Black
                Else
                    SheetView.ActiveSheet.RowHeader.Columns(0).BackColor = Drawing.Color.White
                End If
            End If
            ' Alternating colours apply only when the theme is active and the column header is
            ' hidden. With 5 columns, columns 0, 2 and 4 get BackColor1 and columns 1 and 3 get
            ' BackColor2, and all of them get ForeColor. The text index is converted to Integer
            ' implicitly when it indexes Rows.
            If IsActiveSpreadTheme And Not SheetView.ActiveSheet.ColumnHeader.Visible Then
                For i = 0 To SheetView.ActiveSheet.ColumnCount - 1
                    If i Mod 2 = 0 Then
                        SheetView.ActiveSheet.Columns(i).BackColor = StringToColor(DS_ControlTheme.Tables(0).Rows(RowIndex)("BackColor1"))
                        SheetView.ActiveSheet.Columns(i).ForeColor = StringToColor(DS_ControlTheme.Tables(0).Rows(RowIndex)("ForeColor"))
                    Else
                        SheetView.ActiveSheet.Columns(i).BackColor = StringToColor(DS_ControlTheme.Tables(0).Rows(RowIndex)("BackColor2"))
                        SheetView.ActiveSheet.Columns(i).ForeColor = StringToColor(DS_ControlTheme.Tables(0).Rows(RowIndex)("ForeColor"))
                    End If
                Next
            End If
            ' Unlike the striping, centring applies whether or not the column header is visible.
            If IsActiveSpreadTheme Then
                For i = 0 To SheetView.ActiveSheet.ColumnCount - 1
                    SheetView.ActiveSheet.Columns(i).VerticalAlignment = CellVerticalAlignment.Center
                Next
            End If
        End If
        ' The header font is fixed and does not come from the theme row, so it is set even when no
        ' theme row was found.
        SheetView.ActiveSheet.ColumnHeader.DefaultStyle.Font = New Font("Microsoft Sans Serif", 8.25!, FontStyle.Bold)
        ' A single border instance is shared by every button cell below.
        ComplexbordeVar = New FarPoint.Win.ComplexBorder(New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.DoubleLine))
        ' Visits every cell, rows times columns, so large sheets cost time here. Only cells whose
        ' type is a ButtonCellType are skinned, written back to the cell and bordered.
        For LastColIndex = 0 To SheetView.ActiveSheet.ColumnCount - 1
            For LastRowIndex = 0 To SheetView.ActiveSheet.RowCount - 1
                [ctype] = SheetView.ActiveSheet.GetCellType(LastRowIndex, LastColIndex)
                If TypeOf [ctype] Is FarPoint.Win.Spread.CellType.ButtonCellType Then
                    SetButtonSkin4Spread([ctype])
                    SheetView.ActiveSheet.Cells(LastRowIndex, LastColIndex).CellType = [ctype]
                    SheetView.ActiveSheet.Cells(LastRowIndex, LastColIndex).Border = ComplexbordeVar
                End If
            Next
        Next
        SetSkin4Spread(CType(Ctrl, FarPoint.Win.Spread.FpSpread))
    End Sub


    ''' <summary>
    ''' Sets Fnt on a control and, by recursion, on every nested control, with name-based
    ''' exceptions. It returns no value, so callers get Nothing.
    ''' </summary>
    Public Shared Function SetFont(ByVal Ctr As Control, ByVal Fnt As Font)
        ' The header label, matched case-insensitively, is themed and drawn four points larger in
        ' bold. It autosizes and docks right.
        If String.Compare(Ctr.Name, "_lblHeader", True) = 0 Then
            SetTheme4Label(Ctr)

            Ctr.Font = New System.Drawing.Font(Fnt.Name, Fnt.Size + 4, FontStyle.Bold)
            Ctr.AutoSize = True
            Ctr.Dock = DockStyle.Right
        End If

        ' Controls whose names start with "_" keep their font, as do "lblmodcode" and
        ' "lblmodname", which are matched case-sensitively. "rtxtTotalPreview" is excluded
        ' case-insensitively below.
        If Not Ctr.Name.StartsWith("_") And Not Array.IndexOf({"lblmodcode", "lblmodname"}, Ctr.Name) <> -1 Then
            If String.Compare(Ctr.Name, "rtxtTotalPreview", True) <> 0 Then
                Ctr.Font = Fnt
                ' For a spread, the control font alone does not reach the grid. The sheet default
                ' style, every existing cell and every column are set as well, and the cell range
                ' is set only when there is at least one row and one column.
                If Ctr.GetType().Name.ToUpper = "FpSpread".ToUpper Then
                    CType(Ctr, FarPoint.Win.Spread.FpSpread).ActiveSheet().DefaultStyle.Font = Fnt
                    If CType(Ctr, FarPoint.Win.Spread.FpSpread).ActiveSheet().ColumnCount > 0 And CType(Ctr, FarPoint.Win.Spread.FpSpread).ActiveSheet().RowCount > 0 Then
                        CType(Ctr, FarPoint.Win.Spread.FpSpread).ActiveSheet().Cells(0, 0, CType(Ctr, FarPoint.Win.Spread.FpSpread).ActiveSheet().RowCount - 1, CType(Ctr, FarPoint.Win.Spread.FpSpread).ActiveSheet().ColumnCount - 1).Font = Fnt
                    End If
                    With CType(Ctr, FarPoint.Win.Spread.FpSpread).ActiveSheet()
                        If .ColumnCount > 0 Then
                            .Columns(0, .ColumnCount - 1).Font = Fnt
                        End If
                    End With
                End If
            End If
        Else
        End If
        ' Repeats the sheet font update for every control whose type name is FpSpread, so even an
        ' excluded spread such as one named "_grid" gets Fnt in its sheet, though not on the
        ' control itself. Matching is by type name, so a subclass with another name is skipped.
        If String.Compare(Ctr.GetType().Name, GetType(FarPoint.Win.Spread.FpSpread).Name, True) = 0 Then
            With CType(Ctr, FarPoint.Win.Spread.FpSpread).ActiveSheet()
                .DefaultStyle.Font = Fnt
                If .ColumnCount > 0 And .RowCount > 0 Then
                    .Cells(0, 0, .RowCount - 1, .ColumnCount - 1).Font = Fnt
                End If
                If .ColumnCount > 0 Then
                    .Columns(0, .ColumnCount - 1).Font = Fnt
                End If
            End With
        End If
        ' Recursion makes one call on a form cover all of its descendants.
        If Ctr.HasChildren Then
            For Each oCtr As Control In Ctr.Controls
                SetFont(oCtr, Fnt)
            Next
        End If
    End Function


    ''' <summary>
    ''' Overload for a whole form that only looks at the form's direct children. Any spread nested
    ''' in a panel or other container is not reached. Skin names that are not listed leave the
    ''' spread as it is, and any exception is silently ignored.
    ''' </summary>
    Public Shared Sub SetSkin4Spread(ByVal frm As DevExpress.XtraEditors.XtraForm)
        Try

            For Each oCtrl As Control In frm.Controls
                If oCtrl.GetType().Name = "FpSpread" Then
                    Dim oSpread As FarPoint.Win.Spread.FpSpread
                    ' Implicit narrowing from Control to FpSpread, which relies on Option Strict
                    ' being off.
                    oSpread = oCtrl
                    Dim sCurSkin As String = DevExpress.LookAndFeel.UserLookAndFeel.Default.ActiveSkinName
                    If sCurSkin = "Caramel" Then

                        DefaultSpreadSkins.Sandstorm.Apply(oSpread)
                    ElseIf sCurSkin = "Money Twins" Then
                        DefaultSpreadSkins.ArcticSea.Apply(oSpread)
                    ElseIf sCurSkin = "Lilian" Then
                        DefaultSpreadSkins.Default.Apply(oSpread)
                    ElseIf sCurSkin = "The Asphalt World" Then
                        DefaultSpreadSkins.Metallic.Apply(oSpread)
                    ElseIf sCurSkin = "iMaginary" Then
                        DefaultSpreadSkins.Metallic.Apply(oSpread)
                    ElseIf sCurSkin = "Black" Then
                        DefaultSpreadSkins.Grayscale.Apply(oSpread)
                    ElseIf sCurSkin = "Blue" Then
                        DefaultSpreadSkins.Default.Apply(oSpread)
                    ElseIf sCurSkin = "Coffee" Then
                        DefaultSpreadSkins.Seashell.Apply(oSpread)
                    ElseIf sCurSkin = "Liquid Sky" Then
                        DefaultSpreadSkins.ArcticSea.Apply(oSpread)
                    ElseIf sCurSkin = "London Liquid Sky" Then
                        DefaultSpreadSkins.Default.Apply(oSpread)
                    ElseIf sCurSkin = "Glass Oceans" Then
                        DefaultSpreadSkins.ArcticSea.Apply(oSpread)
                    ElseIf sCurSkin = "Stardust" Then
                        DefaultSpreadSkins.Midnight.Apply(oSpread)
                    ElseIf sCurSkin = "Xmas 2008 Blue" Then
                        DefaultSpreadSkins.ArcticSea.Apply(oSpread)
                    ElseIf sCurSkin = "Valentine" Then
                        DefaultSpreadSkins.Rose.Apply(oSpread)
                    ElseIf sCurSkin = "McSkin" Then
                        DefaultSpreadSkins.Grayscale.Apply(oSpread)
                    ElseIf sCurSkin = "Summer 2008" Then
                        DefaultSpreadSkins.Newspaper.Apply(oSpread)
                    End If
                End If
            Next oCtrl
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Overload for a single spread. The header text is reset to black, then a preset is chosen by
    ''' skin name, and Black, Stardust and McSkin override the header text colour after the preset.
    ''' Unlisted skins apply no preset, but the focus indicator, transparency and row-header reset
    ''' still run.
    ''' </summary>
    Public Shared Sub SetSkin4Spread(ByVal Spr As FarPoint.Win.Spread.FpSpread)
        Try
            With Spr
                Spr.ActiveSheet.ColumnHeader.Columns.Default.ForeColor = Color.Black
                Dim sCurSkin As String = DevExpress.LookAndFeel.UserLookAndFeel.Default.ActiveSkinName
                If sCurSkin = "Caramel" Then

                    DefaultSpreadSkins.Sandstorm.Apply(Spr)
                ElseIf sCurSkin = "Money Twins" Then
                    DefaultSpreadSkins.ArcticSea.Apply(Spr)
                ElseIf sCurSkin = "Lilian" Then
                    DefaultSpreadSkins.Default.Apply(Spr)
                ElseIf sCurSkin = "The Asphalt World" Then
                    DefaultSpreadSkins.Metallic.Apply(Spr)
                ElseIf sCurSkin = "iMaginary" Then
                    DefaultSpreadSkins.Metallic.Apply(Spr)
                ElseIf sCurSkin = "Black" Then
                    DefaultSpreadSkins.Grayscale.Apply(Spr)
                    Spr.ActiveSheet.ColumnHeader.Columns.Default.ForeColor = Color.Aqua

                ElseIf sCurSkin = "Blue" Then
                    DefaultSpreadSkins.Default.Apply(Spr)
                ElseIf sCurSkin = "Office 2007 Blue" Then
                    DefaultSpreadSkins.Default.Apply(Spr)
                ElseIf sCurSkin = "Office 2007 Black" Then
                    DefaultSpreadSkins.Grayscale.Apply(Spr)
                ElseIf sCurSkin = "Office 2007 Silver" Then
                    DefaultSpreadSkins.Metallic.Apply(Spr)
                ElseIf sCurSkin = "Office 2007 Green" Then
                    DefaultSpreadSkins.Seashell.Apply(Spr)
                ElseIf sCurSkin = "Office 2007 Pink" Then
                    DefaultSpreadSkins.Rose.Apply(Spr)

                ElseIf sCurSkin = "Coffee" Then
                    DefaultSpreadSkins.Seashell.Apply(Spr)
                ElseIf sCurSkin = "Liquid Sky" Then
                    DefaultSpreadSkins.ArcticSea.Apply(Spr)
                ElseIf sCurSkin = "London Liquid Sky" Then
                    DefaultSpreadSkins.Default.Apply(Spr)
                ElseIf sCurSkin = "Glass Oceans" Then
                    DefaultSpreadSkins.ArcticSea.Apply(Spr)
                ElseIf sCurSkin = "Stardust" Then
                    DefaultSpreadSkins.Midnight.Apply(Spr)
                    Spr.ActiveSheet.ColumnHeader.Columns.Default.ForeColor = Color.Bisque

                ElseIf sCurSkin = "Xmas 2008 Blue" Then
                    DefaultSpreadSkins.ArcticSea.Apply(Spr)
                ElseIf sCurSkin = "Valentine" Then
                    DefaultSpreadSkins.Rose.Apply(Spr)
                ElseIf sCurSkin = "McSkin" Then
                    DefaultSpreadSkins.Grayscale.Apply(Spr)
                    Spr.ActiveSheet.ColumnHeader.Columns.Default.ForeColor = Color.Yellow

                ElseIf sCurSkin = "Summer 2008" Then
                    DefaultSpreadSkins.Newspaper.Apply(Spr)

                End If

            End With

            ' These steps follow the preset so their settings are the last ones written.
            ReSetFocusIndicator(Spr)

            Spr.BackColor = System.Drawing.Color.Transparent
            Spr.BackgroundImage = Nothing
            ' If the renderer is not an EnhancedInterfaceRenderer, the cast throws. The silent
            ' Catch then also skips the row-header reset below.
            CType(Spr.InterfaceRenderer, FarPoint.Win.Spread.EnhancedInterfaceRenderer).GrayAreaColor = Color.Transparent


            Spr.ActiveSheet.RowHeader.DefaultStyle.ResetBackColor()

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Loads the theme with the given ID and copies five colour pairs into the shared MyMenuItem
    ''' settings: background, focus, separator, text and focused text. It returns no value, and
    ''' errors are only shown in a message box.
    ''' </summary>
    Public Shared Function ApplyMenuTheme(ByVal ThemID As Integer)
        Dim oConnection As IDbConnection
        Dim Menuclr As MyMenuItem.GradientColor

        Try
            ' If GetConnection throws, oConnection stays Nothing, which is why Finally checks it
            ' before disposing.
            oConnection = GetConnection()
            oConnection.Open()
            ' The loaded record is kept in the shared MenuThems. The filter is formatted from an
            ' Integer, so only a number enters its text.
            MenuThems = New ThemeMaster(String.Format("ThemeID={0}", ThemID), oConnection, Nothing, False)

            Menuclr.FirstColor = StringToColor(MenuThems.MenuBackColor1)
            Menuclr.SecondColor = StringToColor(MenuThems.MenuBackColor2)

            MyMenuItem.MenuBackgroundColor = Menuclr


            Menuclr.FirstColor = StringToColor(MenuThems.SelectedMenuBackColor1)
            Menuclr.SecondColor = StringToColor(MenuThems.SelectedMenuBackColor2)

            MyMenuItem.MenuFocusColor = Menuclr

            Menuclr.FirstColor = StringToColor(MenuThems.MenuSeparatorColor1)
            Menuclr.SecondColor = StringToColor(MenuThems.MenuSeparatorColor2)

            MyMenuItem.MenuSeparatorColor = Menuclr

            Menuclr.FirstColor = StringToColor(MenuThems.MenuForeColor1)
            Menuclr.SecondColor = StringToColor(MenuThems.MenuForeColor2)

            MyMenuItem.MenuTextColor = Menuclr

            Menuclr.FirstColor = StringToColor(MenuThems.SelectedMenuForeColor1)
            Menuclr.SecondColor = StringToColor(MenuThems.SelectedMenuForeColor2)

            MyMenuItem.MenuTextFoucsColor = Menuclr

        Catch ex As Exception
            XtraMessageBox.Show(FormatErrorMessage(ex, ErrorMsgFormat.Full), MsgHeader, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Finally
            If oConnection IsNot Nothing Then
                oConnection.Dispose()
            End If
        End Try

    End Function


    ''' <summary>
    ''' Parses decimal "R,G,B" text into an opaque colour, for example "255,128,0" gives
    ''' FromArgb(255,128,0). Parts after the third are ignored. Nothing or DBNull gives Color.Empty.
    ''' </summary>
    Private Shared Function StringToColor(ByVal obj As Object)
        Dim str As String
        Dim strArr() As String
        Try
            If IsDBNull(obj) Or obj Is Nothing Then
                Return Drawing.Color.Empty
            End If
            str = CStr(obj)
            strArr = str.Split(",")
            ' Fewer than three parts, non-numeric text or a value outside 0 to 255 throws. The
            ' message is shown and the function returns Nothing, which reaches a Color property as
            ' the default empty colour.
            Return Drawing.Color.FromArgb(CInt(strArr(0)), CInt(strArr(1)), CInt(strArr(2)))
        Catch ex As Exception
            XtraMessageBox.Show(FormatErrorMessage(ex, ErrorMsgFormat.Full), MsgHeader, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Function

    ''' <summary>
    ''' Linear scan of the first table that returns the first matching row position as text, so with
    ''' duplicate rows the first one wins. It returns Nothing when no row matches, and also after
    ''' showing an error, for example when DS_ControlTheme has not been loaded.
    ''' </summary>
    Private Shared Function GetRowIndex(ByVal ControlType As String) As String
        Try
            For i As Integer = 0 To DS_ControlTheme.Tables(0).Rows.Count - 1
                If DS_ControlTheme.Tables(0).Rows(i)("ControlType") = ControlType Then
                    Return i.ToString
                End If
            Next

            Return Nothing
        Catch ex As Exception
            XtraMessageBox.Show(FormatErrorMessage(ex, ErrorMsgFormat.Full), MsgHeader, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Function

    ''' <summary>
    ''' Reloads the shared DS_ControlTheme for the current ThemeID and the given menu group, then
    ''' paints only the listed columns with BackColor1 and ForeColor. Later SetSpreadTheme calls
    ''' read this same reloaded dataset.
    ''' </summary>
    Public Shared Function ApplySpreadColumnTheme(ByVal spread As FarPoint.Win.Spread.FpSpread, ByVal Columns As Collection, ByVal MenuGroupID As Integer)
        Dim strRowIndex As String
        Try
            DS_ControlTheme = GetDataSet4Query(String.Format("select * from ThemeSetting4Controls where ThemeID={0} and MenuGroupID={1}", ThemeID, MenuGroupID), Nothing)
            strRowIndex = GetRowIndex("FpSpread")
            If strRowIndex IsNot Nothing Then
                ' A VB Collection is 1-based, so the loop starts at 1, and an empty collection
                ' paints nothing. Each item is passed to Columns.Item as it stands.
                For i As Integer = 1 To Columns.Count
                    spread.ActiveSheet.Columns.Item(Columns(i)).BackColor = StringToColor(DS_ControlTheme.Tables(0).Rows(CInt(strRowIndex))("BackColor1"))
                    spread.ActiveSheet.Columns.Item(Columns(i)).ForeColor = StringToColor(DS_ControlTheme.Tables(0).Rows(CInt(strRowIndex))("ForeColor"))
                Next i
            End If

        Catch ex As Exception
            XtraMessageBox.Show(FormatErrorMessage(ex, ErrorMsgFormat.Full), MsgHeader, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Function

#End Region
End Class
