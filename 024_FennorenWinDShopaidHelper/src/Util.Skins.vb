' Applies the active DevExpress skin to a form and gives labels and Spread button cells fixed
' colours chosen by skin name. Thread4SetSkin stores the target form in the shared FrmActive and
' starts the shared BGW worker. BGW_DoWork then marshals Stheme and Refresh onto that form's
' thread through Invoke. SetThemeAdvanced and Stheme also read FrmActive, so it must be assigned
' before either runs. SetTheme4Label and SetButtonSkin4Spread each compare the current skin name
' against a chain of literal names, and leave colours unchanged for a name they don't list.
Imports System.ComponentModel
Imports DevExpress.XtraEditors
Imports FarPoint.Win
Imports FarPoint.Win.Spread.CellType
Partial Public Class Util
#Region "Common Methods"
    ''' <summary>
    ''' Runs on the worker thread, so neither step touches the form directly. Both go through
    ''' FrmActive.Invoke, which blocks until the form's thread has run Stheme and then Refresh, in
    ''' that order, so the repaint shows the new theme. Any exception, including one from a null
    ''' FrmActive, is turned into a brief message box.
    ''' </summary>
    Public Shared Sub BGW_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BGW.DoWork
        Try
            FrmActive.Invoke(New MethodInvoker(AddressOf Stheme))
            FrmActive.Invoke(New MethodInvoker(AddressOf FrmActive.Refresh))
        Catch ex As Exception
            XtraMessageBox.Show(FormatErrorMessage(ex, ErrorMsgFormat.BRIEF), MsgHeader, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
        End Try
    End Sub
    ''' <summary>
    ''' Sets FrmActive before starting the worker, because the DoWork handler reads it. If BGW is
    ''' still busy from an earlier call, RunWorkerAsync throws InvalidOperationException. That
    ''' exception is reported in the message box and no second run starts, but FrmActive has already
    ''' been replaced by then.
    ''' </summary>
    Public Shared Sub Thread4SetSkin(ByRef ActiveFrm As XtraForm)
        Try
            FrmActive = ActiveFrm
            BGW.RunWorkerAsync()
        Catch ex As Exception
            XtraMessageBox.Show(FormatErrorMessage(ex, ErrorMsgFormat.BRIEF), MsgHeader, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
        End Try
    End Sub
    ''' <summary>
    ''' This is the direct path without the worker. Stheme is invoked on FrmActive's thread, then
    ''' Refresh is called from the current thread. The function has no return type and returns no
    ''' value, so callers get Nothing. A null FrmActive ends in the message box.
    ''' </summary>
    Public Shared Function SetThemeAdvanced()
        Try
            FrmActive.Invoke(New MethodInvoker(AddressOf Stheme))
            FrmActive.Refresh()
        Catch ex As Exception
            XtraMessageBox.Show(FormatErrorMessage(ex, ErrorMsgFormat.BRIEF), MsgHeader, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
        End Try
    End Function
    ''' <summary>
    ''' Themes whatever form FrmActive holds at the moment it runs, so a later Thread4SetSkin call
    ''' that swaps FrmActive changes which form a pending call styles.
    ''' </summary>
    Public Shared Sub Stheme()
        Try
            Util.ApplyTheme(FrmActive, 1, Nothing, False, True)
        Catch ex As Exception
            XtraMessageBox.Show(FormatErrorMessage(ex, ErrorMsgFormat.BRIEF), MsgHeader, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
        End Try
    End Sub
    ''' <summary>
    ''' Only works on controls whose runtime type name is exactly "Label" or "LabelControl". A type
    ''' with any other name, including a subclass, returns without changes.
    ''' </summary>
    Public Shared Sub SetTheme4Label(ByVal Ctrl As Control)
        Dim L As Control
        If (Ctrl.GetType.Name = "Label") Then
            L = New System.Windows.Forms.Label
        ElseIf (Ctrl.GetType.Name = "LabelControl") Then
            L = New DevExpress.XtraEditors.LabelControl
        Else
            Exit Sub
        End If
        ' From here L is the control that was passed in, so the colour changes below apply to Ctrl
        ' itself and the instance created above is dropped.
        L = Ctrl
        Try
            Dim SkinName As String
            ' The skin name comes from DevExpress's default look-and-feel, so the colours follow
            ' the application-wide skin, not any skin set on the label itself.
            SkinName = DevExpress.LookAndFeel.UserLookAndFeel.Default.ActiveSkinName
            ' Each branch sets a fixed foreground and background pair. For example, "Black" gives
            ' cyan text on black, and "Office 2007 Pink" gives yellow on deep pink. A name with no
            ' branch leaves both colours as they were. Because the comparisons are exact, a skin
            ' name with different case or spacing also falls through.
            If SkinName = "Caramel" Then
                L.ForeColor = Color.Black
                L.BackColor = Color.SandyBrown
            ElseIf SkinName = "Money Twins" Then
                L.ForeColor = Color.Black
                L.BackColor = Color.DeepSkyBlue
            ElseIf SkinName = "Lilian" Then
                L.ForeColor = Color.Black
                L.BackColor = Color.LightSteelBlue
            ElseIf SkinName = "The Asphalt World" Then
                L.ForeColor = Color.Black
                L.BackColor = Color.LightSteelBlue
            ElseIf SkinName = "iMaginary" Then
                L.ForeColor = Color.Black
                L.BackColor = Color.Silver
            ElseIf SkinName = "Black" Then
                L.ForeColor = Color.Cyan
                L.BackColor = Color.Black
            ElseIf SkinName = "Blue" Then
                L.ForeColor = Color.DeepSkyBlue
                L.BackColor = Color.Black
            ElseIf SkinName = "Office 2007 Blue" Then
                L.ForeColor = Color.White
                L.BackColor = Color.Black
            ElseIf SkinName = "Office 2007 Black" Then
                L.ForeColor = Color.Black
                L.BackColor = Color.Gold
            ElseIf SkinName = "Office 2007 Silver" Then
                L.ForeColor = Color.LavenderBlush
                L.BackColor = Color.Purple
            ElseIf SkinName = "Office 2007 Green" Then
                L.ForeColor = Color.Chartreuse
                L.BackColor = Color.Black
            ElseIf SkinName = "Office 2007 Pink" Then
                L.ForeColor = Color.Yellow
                L.BackColor = Color.DeepPink
            ElseIf SkinName = "Coffee" Then
                L.ForeColor = Color.Black
                L.BackColor = Color.DarkKhaki
            ElseIf SkinName = "Liquid Sky" Then
                L.ForeColor = Color.Black
                L.BackColor = Color.DeepSkyBlue
            ElseIf SkinName = "London Liquid Sky" Then
                L.ForeColor = Color.Black
                L.BackColor = Color.DarkOrange
            ElseIf SkinName = "Glass Oceans" Then
                L.ForeColor = Color.White
                L.BackColor = Color.Brown
            ElseIf SkinName = "Stardust" Then
                L.ForeColor = Color.Yellow
                L.BackColor = Color.Indigo
            ElseIf SkinName = "Xmas 2008 Blue" Then
                L.ForeColor = Color.Yellow
                L.BackColor = Color.SaddleBrown
            ElseIf SkinName = "Valentine" Then
                L.ForeColor = Color.DeepPink
                L.BackColor = Color.Black
            ElseIf SkinName = "McSkin" Then
                L.ForeColor = Color.Black
                L.BackColor = Color.DarkKhaki
            ElseIf SkinName = "Summer 2008" Then
                L.ForeColor = Color.Black
                L.BackColor = Color.LightSkyBlue
            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Sets three skin-dependent colours on the button cell type, then always applies white
    ''' LightColor, a gradient background and a vertical gradient. So a skin with no branch still
    ''' gets the gradient style, with the cell's existing button and dark colours. Exceptions are
    ''' swallowed, so a failure partway leaves whatever was already set.
    ''' </summary>
    Public Shared Sub SetButtonSkin4Spread(ByVal BtnCell As ButtonCellType)
        Try
            Dim ButtonType As New ButtonCellType
            ' The new instance is replaced by BtnCell, so every setting below goes to the cell
            ' type the caller passed in.
            ButtonType = BtnCell
            Dim SkinName As String
            SkinName = DevExpress.LookAndFeel.UserLookAndFeel.Default.ActiveSkinName
            ' Each branch picks ButtonColor, ButtonColor2 and DarkColor. For example, "Caramel"
            ' yields White and DarkOrange as the two button colours and Red as the dark colour.
            ' The lines after the chain then add white as the light colour with a vertical
            ' gradient.
            If SkinName = "Caramel" Then
                ButtonType.ButtonColor = Color.White
                ButtonType.ButtonColor2 = Color.DarkOrange
                ButtonType.DarkColor = Color.Red
            ElseIf SkinName = "Money Twins" Then
                ButtonType.ButtonColor = Color.White
                ButtonType.ButtonColor2 = Color.DodgerBlue
                ButtonType.DarkColor = Color.RoyalBlue
            ElseIf SkinName = "Lilian" Then
                ButtonType.ButtonColor = Color.White
                ButtonType.ButtonColor2 = Color.LightSteelBlue
                ButtonType.DarkColor = Color.LightSlateGray
            ElseIf SkinName = "The Asphalt World" Then
                ButtonType.ButtonColor = Color.AliceBlue
                ButtonType.ButtonColor2 = Color.LightSlateGray
                ButtonType.DarkColor = Color.SlateGray
            ElseIf SkinName = "iMaginary" Then
                ButtonType.ButtonColor = Color.AliceBlue
                ButtonType.ButtonColor2 = Color.LightSlateGray
                ButtonType.DarkColor = Color.SlateGray
            ElseIf SkinName = "Black" Then
                ButtonType.ButtonColor = Color.White
                ButtonType.ButtonColor2 = Color.Gray
                ButtonType.DarkColor = Color.DimGray
            ElseIf SkinName = "Blue" Then
                ButtonType.ButtonColor = Color.White
                ButtonType.ButtonColor2 = Color.CornflowerBlue
                ButtonType.DarkColor = Color.RoyalBlue
            ElseIf SkinName = "Office 2007 Blue" Then
                ButtonType.ButtonColor = Color.White
                ButtonType.ButtonColor2 = Color.CornflowerBlue
                ButtonType.DarkColor = Color.RoyalBlue
            ElseIf SkinName = "Office 2007 Black" Then
                ButtonType.ButtonColor = Color.White
                ButtonType.ButtonColor2 = Color.DimGray
                ButtonType.DarkColor = Color.SlateGray
            ElseIf SkinName = "Office 2007 Silver" Then
                ButtonType.ButtonColor = Color.White
                ButtonType.ButtonColor2 = Color.Silver
                ButtonType.DarkColor = Color.Gray
            ElseIf SkinName = "Office 2007 Green" Then
                ButtonType.ButtonColor = Color.Honeydew
                ButtonType.ButtonColor2 = Color.OliveDrab
                ButtonType.DarkColor = Color.SeaGreen
            ElseIf SkinName = "Office 2007 Pink" Then
                ButtonType.ButtonColor = Color.White
                ButtonType.ButtonColor2 = Color.DeepPink
                ButtonType.DarkColor = Color.LavenderBlush
            ElseIf SkinName = "Coffee" Then
                ButtonType.ButtonColor = Color.White
                ButtonType.ButtonColor2 = Color.Olive
                ButtonType.DarkColor = Color.DarkSeaGreen
            ElseIf SkinName = "Liquid Sky" Then
                ButtonType.ButtonColor = Color.Cyan
                ButtonType.ButtonColor2 = Color.DeepSkyBlue
                ButtonType.DarkColor = Color.CornflowerBlue
            ElseIf SkinName = "London Liquid Sky" Then
                ButtonType.ButtonColor = Color.White
                ButtonType.ButtonColor2 = Color.LightSteelBlue
                ButtonType.DarkColor = Color.LightSteelBlue
            ElseIf SkinName = "Glass Oceans" Then
                ButtonType.ButtonColor = Color.White
                ButtonType.ButtonColor2 = Color.DodgerBlue
                ButtonType.DarkColor = Color.AliceBlue
            ElseIf SkinName = "Stardust" Then
                ButtonType.ButtonColor = Color.White
                ButtonType.ButtonColor2 = Color.MediumPurple
                ButtonType.DarkColor = Color.Lavender
            ElseIf SkinName = "Xmas 2008 Blue" Then
                ButtonType.ButtonColor = Color.White
                ButtonType.ButtonColor2 = Color.RoyalBlue
                ButtonType.DarkColor = Color.LightSkyBlue
            ElseIf SkinName = "Valentine" Then
                ButtonType.ButtonColor = Color.White
                ButtonType.ButtonColor2 = Color.HotPink
                ButtonType.DarkColor = Color.HotPink
            ElseIf SkinName = "McSkin" Then
                ButtonType.ButtonColor = Color.White
                ButtonType.ButtonColor2 = Color.DimGray
                ButtonType.DarkColor = Color.White
            ElseIf SkinName = "Summer 2008" Then
                ButtonType.ButtonColor = Color.Ivory
                ButtonType.ButtonColor2 = Color.LightSkyBlue
                ButtonType.DarkColor = Color.White
            End If
            ' Runs after the skin chain whatever the skin, so these three settings apply to every
            ' cell type that reaches this point.
            ButtonType.LightColor = Color.White
            ButtonType.BackgroundStyle = BackStyle.Gradient
            ButtonType.GradientMode = Drawing2D.LinearGradientMode.Vertical
        Catch ex As Exception
        End Try
    End Sub
#End Region

End Class
