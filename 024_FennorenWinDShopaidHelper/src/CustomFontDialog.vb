' Lets a user choose two fonts, one for menus and one for the application, each from a family, a
' size and a style, and shows each choice in its own read-only preview box. On load it lists the
' installed font families, limits both sizes to 5 to 10 and fills the style lists. It then applies
' any values stored for the current user in Theme.xml. Any change to a family, size or style
' control rebuilds the matching preview through SetFontInformation. OK copies the selections into
' the public fields, builds AppFont and MenuFont and sets Tag to 1, while Cancel sets Tag to 0, so
' the caller reads Tag and those fields after the form closes.
Imports Fennoren.Win.Shopaid4Sql
Imports Fennoren.Win.DShopaid.PrintSettings
Imports System.Xml
Public Class CustomFontDialog
    Dim DevexMessageBox As DevExpress.XtraEditors.XtraMessageBox
    ''' <summary>
    ''' Caption for every message box on the form, chosen at the end of loading from Util.PackageId:
    ''' 1 or 6 give the DE caption and any other value gives the RE caption.
    ''' </summary>
    Dim MsgHeader As String


    ''' <summary>
    ''' Filled only by OK; loading resets them to empty strings. The size fields hold the spin
    ''' values as text, and the style fields hold the style names shown in the lists.
    ''' </summary>
    Public MnuFontName As String
    Public AppFontName As String
    Public MnuFontstyle As String
    Public AppFontstyle As String
    Public Mnufontsize As String
    Public AppFontsize As String
    ''' <summary>
    ''' Built from the chosen name, size and style when OK succeeds, for the caller to apply.
    ''' </summary>
    Public AppFont As Font
    Public MenuFont As Font
    ''' <summary>
    ''' Keeps the font currently assigned to each preview box so that it can be disposed when a new
    ''' preview font replaces it.
    ''' </summary>
    Private previewFonts As New System.Collections.Generic.Dictionary(Of Control, Font)

    Private Sub FontDialog_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim xmlDOC As New XmlDocument
        Dim n As XmlElement
        Dim nl As XmlNodeList

        Try
            ' With no resolver, loading does not fetch external resources that the XML refers to.
            xmlDOC.XmlResolver = Nothing
            ' If the file is absent the document stays empty, SelectNodes finds nothing, and the
            ' defaults set below remain.
            If IO.File.Exists("Theme.xml") Then
                xmlDOC.Load("Theme.xml")
            End If
            nl = xmlDOC.SelectNodes("//Theme/Settings")
            MnuFontName = ""
            AppFontName = ""
            MnuFontstyle = ""
            AppFontstyle = ""
            Mnufontsize = ""
            AppFontsize = ""


            cboFontName.Properties.Items.Clear()
            cboappFont.Properties.Items.Clear()

            ' Each family goes into both lists in the same order, so the same index means the same
            ' family in either list.
            For i As Integer = 0 To FontFamily.Families.Length - 1
                Dim detail As String = FontFamily.Families(i).Name
                cboFontName.Properties.Items.Add(detail)
                cboappFont.Properties.Items.Add(detail)
            Next
            If cboFontName.Properties.Items.Count > 0 Then
                cboFontName.SelectedIndex = 0
                cboappFont.SelectedIndex = 0
            End If
            spnFontSize.Properties.MaxValue = 10
            spnFontSize.Properties.MinValue = 5


            spnAppFSize.Properties.MaxValue = 10
            spnAppFSize.Properties.MinValue = 5


            ' The order of these items matters because SetFontInformation and Btnok map the
            ' selected index to a style: 0 Bold, 1 Italic, 2 Strikeout, 3 Underline, 4 Regular.
            cbofontStyle.Properties.Items.Add("Bold")
            cbofontStyle.Properties.Items.Add("Italic")
            cbofontStyle.Properties.Items.Add("Strikout")
            cbofontStyle.Properties.Items.Add("UnderLine")
            cbofontStyle.Properties.Items.Add("Regular")
            cbofontStyle.SelectedIndex = 0

            cboAppFontStyle.Properties.Items.Add("Bold")
            cboAppFontStyle.Properties.Items.Add("Italic")
            cboAppFontStyle.Properties.Items.Add("Strikout")
            cboAppFontStyle.Properties.Items.Add("UnderLine")
            cboAppFontStyle.Properties.Items.Add("Regular")
            cboAppFontStyle.SelectedIndex = 0


            ' The user name matches without regard to case. An empty attribute leaves its control
            ' unchanged, and if several entries match, the last one's values win.
            For Each n In nl
                If UCase(n.GetAttribute("UserName")) = UCase(Util.UserName) Then
                    If n.GetAttribute("FontName") <> "" Then
                        cboappFont.Text = n.GetAttribute("FontName")
                    End If
                    If n.GetAttribute("Size") <> "" Then
                        ' Int converts the attribute text to a number and drops the fraction, so
                        ' "9.7" gives 9. Text that is not a number throws, and the handler below
                        ' reports it.
                        spnAppFSize.Value = Int(n.GetAttribute("Size"))
                    End If
                    If n.GetAttribute("Style") <> "" Then
                        cboAppFontStyle.Text = n.GetAttribute("Style")
                    End If
                    If n.GetAttribute("MenuFontName") <> "" Then
                        cboFontName.Text = n.GetAttribute("MenuFontName")
                    End If
                    If n.GetAttribute("MenuFontSize") <> "" Then
                        spnFontSize.Value = Int(n.GetAttribute("MenuFontSize"))
                    End If
                    If n.GetAttribute("MenuFontStyle") <> "" Then
                        cbofontStyle.Text = n.GetAttribute("MenuFontStyle")
                    End If
                End If
            Next
            If Util.PackageId = 1 Or Util.PackageId = 6 Then
                MsgHeader = "Shopaid.Net-DE"
            Else
                MsgHeader = "Shopaid.Net-RE"
            End If
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show(Util.FormatErrorMessage(ex, ErrorMsgFormat.Detailed), MsgHeader, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    ''' <summary>
    ''' The three menu controls refresh txtPreview, and the three application controls refresh
    ''' txtPreview2.
    ''' </summary>
    Private Sub ComboBoxEdit1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboFontName.SelectedIndexChanged
        Call SetFontInformation(txtPreview, cboFontName.Text, spnFontSize.Value, cbofontStyle.SelectedIndex)

    End Sub

    Private Sub SpinEdit1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles spnFontSize.ValueChanged
        Call SetFontInformation(txtPreview, cboFontName.Text, spnFontSize.Value, cbofontStyle.SelectedIndex)

    End Sub

    ''' <summary>
    ''' Builds a font from the name, size and style index and shows sample text in the given box.
    ''' The Decimal spin value is converted to Integer by VB rounding, so 7.5 becomes 8. Failures,
    ''' such as an unusable family or style, are reported in a message box.
    ''' </summary>
    Private Sub SetFontInformation(ByVal txtcntrl As DevExpress.XtraEditors.TextEdit, ByVal FontName As String,
            ByVal size As Integer, Optional ByVal style As Integer = 0)


        Dim ApplyFont As Font

        Try
            Select Case style
                Case 0
                    ApplyFont = New Font(FontName, size, FontStyle.Bold)
                Case 1
                    ApplyFont = New Font(FontName, size, FontStyle.Italic)
                Case 2
                    ApplyFont = New Font(FontName, size, FontStyle.Strikeout)
                Case 3
                    ApplyFont = New Font(FontName, size, FontStyle.Underline)
                Case 4
                    ApplyFont = New Font(FontName, size, FontStyle.Regular)
            End Select
            txtcntrl.Text = "---------Preview Text----------"
            ' The new font is assigned before the old one is disposed, so the control never holds
            ' a disposed font. On the first call for a control there is no entry, and nothing is
            ' disposed.
            txtcntrl.Font = ApplyFont
            Dim oldFont As Font = Nothing
            If previewFonts.TryGetValue(txtcntrl, oldFont) AndAlso oldFont IsNot Nothing AndAlso oldFont IsNot ApplyFont Then
                oldFont.Dispose()
            End If
            previewFonts(txtcntrl) = ApplyFont
            txtcntrl.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
            ' Read-only so that the preview text cannot be edited.
            txtcntrl.Properties.ReadOnly = True
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show(Util.FormatErrorMessage(ex, ErrorMsgFormat.Detailed), MsgHeader, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try

    End Sub

    Private Sub cbofontStyle_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbofontStyle.SelectedIndexChanged
        Call SetFontInformation(txtPreview, cboFontName.Text, spnFontSize.Value, cbofontStyle.SelectedIndex)
    End Sub

    Private Sub spnFontSize_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles spnFontSize.EditValueChanged

    End Sub

    Private Sub cboappFont_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cboappFont.SelectedIndexChanged
        Call SetFontInformation(txtPreview2, cboappFont.Text, spnAppFSize.Value, cboAppFontStyle.SelectedIndex)
    End Sub

    Private Sub cboAppFontStyle_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cboAppFontStyle.SelectedIndexChanged
        Call SetFontInformation(txtPreview2, cboappFont.Text, spnAppFSize.Value, cboAppFontStyle.SelectedIndex)
    End Sub

    Private Sub spnAppFSize_ValueChanged(sender As System.Object, e As System.EventArgs) Handles spnAppFSize.ValueChanged
        Call SetFontInformation(txtPreview2, cboappFont.Text, spnAppFSize.Value, cboAppFontStyle.SelectedIndex)
    End Sub

    ''' <summary>
    ''' Tag 0 tells the caller that nothing was chosen and the public fields should be ignored.
    ''' </summary>
    Private Sub btnCancel_Click(sender As System.Object, e As System.EventArgs) Handles btnCancel.Click
        Me.Tag = 0
        Me.Close()
    End Sub

    Private Sub Btnok_Click(sender As System.Object, e As System.EventArgs) Handles Btnok.Click
        Dim newAppFont As Font
        Dim newMenuFont As Font


        Try
            ' Or evaluates both tests, and a missing style in either list stops the save before
            ' any field changes.
            If cboAppFontStyle.SelectedIndex < 0 Or cbofontStyle.SelectedIndex < 0 Then
                DevExpress.XtraEditors.XtraMessageBox.Show("Select a font style.", MsgHeader, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            MnuFontName = cboFontName.Text
            AppFontName = cboappFont.Text
            ' The Decimal value is stored as text and later converted back by Int, so 9 becomes
            ' "9" and then 9 again.
            Mnufontsize = spnFontSize.Value
            AppFontsize = spnAppFSize.Value
            MnuFontstyle = cbofontStyle.Text
            AppFontstyle = cboAppFontStyle.Text
            ' Uses the same index-to-style mapping as SetFontInformation, so the saved font
            ' matches what the preview showed.
            Select Case cboAppFontStyle.SelectedIndex
                Case 0
                    newAppFont = New Font(AppFontName, Int(AppFontsize), FontStyle.Bold)
                Case 1
                    newAppFont = New Font(AppFontName, Int(AppFontsize), FontStyle.Italic)
                Case 2
                    newAppFont = New Font(AppFontName, Int(AppFontsize), FontStyle.Strikeout)
                Case 3
                    newAppFont = New Font(AppFontName, Int(AppFontsize), FontStyle.Underline)
                Case 4
                    newAppFont = New Font(AppFontName, Int(AppFontsize), FontStyle.Regular)
            End Select
            AppFont = newAppFont

            Select Case cbofontStyle.SelectedIndex
                Case 0
                    newMenuFont = New Font(MnuFontName, Int(Mnufontsize), FontStyle.Bold)
                Case 1
                    newMenuFont = New Font(MnuFontName, Int(Mnufontsize), FontStyle.Italic)
                Case 2
                    newMenuFont = New Font(MnuFontName, Int(Mnufontsize), FontStyle.Strikeout)
                Case 3
                    newMenuFont = New Font(MnuFontName, Int(Mnufontsize), FontStyle.Underline)
                Case 4
                    newMenuFont = New Font(MnuFontName, Int(Mnufontsize), FontStyle.Regular)
            End Select
            MenuFont = newMenuFont
            ' Tag 1 tells the caller to read AppFont, MenuFont and the string fields.
            Me.Tag = 1
            Me.Close()
        Catch ex As Exception
            ' On an error the form stays open with the fields already copied, and Tag is not set.
            DevExpress.XtraEditors.XtraMessageBox.Show(Util.FormatErrorMessage(ex, ErrorMsgFormat.Detailed), MsgHeader, MessageBoxButtons.OK, MessageBoxIcon.Information)

        End Try
    End Sub
End Class
