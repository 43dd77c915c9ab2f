' Fetches the shortcut list for the current package, module, role and report from a stored
' procedure into a spread grid. It then builds a readable keystroke label in column 0 from the
' modifier flags in columns 2 and 3 and the key in column 4. Those three columns are then hidden,
' so only the label and description show. The form disposes itself when no rows come back, and the
' Cancel button and the Escape key also dispose it.
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports System.Drawing.Imaging
Partial Public Class ShortcutHelp
    Public ModuleID As Integer
    Public ReportId As Integer = Nothing     ' for reports

    Private DevExMessageBox As DevExpress.XtraEditors.XtraMessageBox
    Dim msgheader As String

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    Private Sub ShortcutHelp_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim combo As FarPoint.Win.Spread.CellType.ComboBoxCellType
        Dim Con As IDbConnection
        Dim sparam As MyParameterCollection = New MyParameterCollection()
        Dim ds As DataSet


        ' strl stays -1 unless the row to remove is found.
        Dim i As Integer, strl As Integer = -1
        Dim MultiLoc As Integer
        Dim Util As New Util
        Try
            Con = Util.GetConnection()
            sparam.Add(New MyParameter("@PackageId", Util.PackageId))
            sparam.Add(New MyParameter("@ModuleID", ModuleID))
            sparam.Add(New MyParameter("@RoleID", Util.RoleID))
            sparam.Add(New MyParameter("@ReportId", ReportId))
            ds = Util.GetDataSet4SP("dsp_Shortcuthelp1", sparam, Con, Nothing)

            SprShortcut.DataSource = ds
            ' Inserting a blank column at index 0 moves the bound data one column right, which is
            ' why the flags and key are read from columns 2 to 4.
            SprShortcut.ActiveSheet.AddColumns(0, 1)
            combo = New FarPoint.Win.Spread.CellType.ComboBoxCellType
            ' The cell stores the ItemData entry at the same index as the displayed Items entry,
            ' so both arrays must keep the same order and length.
            combo.EditorValue = FarPoint.Win.Spread.CellType.EditorValue.ItemData
            combo.ItemData = New String() {"113", "114", "115", "116", "117", "118", "119", "120", "121", "122", "123", _
            "48", "49", "50", "51", "52", "53", "54", "55", "56", "57", _
            "65", "66", "67", "68", "69", "70", "71", "72", "73", "74", "75", "76", "77", "78", "79", "80", "81", "82", "83", "84", "85", "86", "87", "88", "89", "90", "0"}
            combo.Items = New String() {"F2", "F3", "F4", "F5", "F6", "F7", "F8", "F9", "F10", "F11", "F12", "0", "1", "2", "3", "4", "5", "6", "7", "8", "9", _
                            "A", "B", "C", "D", "E", "F", "G", "H", "I", "J", "K", "L", "M", "N", "O", "P", "Q", "R", "S", "T", "U", "V", "W", "X", _
                            "Y", "Z", "None"}
            SprShortcut.ActiveSheet.Columns(4).CellType = combo
            SprShortcut.ActiveSheet.Columns(0).Label = "Keystroke"
            SprShortcut.ActiveSheet.FrozenColumnCount = 0
            ' With no shortcuts the form disposes itself before it is centered, and the caller
            ' must not use it afterwards.
            If SprShortcut.ActiveSheet.RowCount = 0 Then
                Dispose()
                Exit Sub
            End If

            Util.TB_CenterForm(Me, True, 0, 0, False, Nothing)
            With SprShortcut.ActiveSheet
                .Columns(0).Width = 140.0!
                .Columns(1).Width = 465.0!
                .Columns(2).Width = 0.0!
                .Columns(3).Width = 0.0!
                .Columns(4).Width = 0.0!
                MultiLoc = CInt(Val(Util.GetOptionParameter(1, "Allow Multiple Location", False, False, Nothing, Nothing, Nothing)))
                For i = 0 To (.RowCount - 1) Step 1
                    ' Only the index is recorded here, because removing a row inside the loop
                    ' would shift the later indexes.
                    If MultiLoc = 0 And .Cells(i, 1).Text = "Change Main Location Of Purchase" Then
                        strl = i
                    End If
                    .Cells(i, 0).CellType = New FarPoint.Win.Spread.CellType.TextCellType
                    ' The flags are compared as the exact text "True". For example, columns 2 and
                    ' 3 both "True" with key "S" give "CTRL+SHIFT+S", and only column 2 "True"
                    ' gives "CTRL+S".
                    If .Cells(i, 3).Text = "True" And .Cells(i, 2).Text = "True" Then
                        .Cells(i, 0).Text = "CTRL+SHIFT+" & .Cells(i, 4).Text
                    ElseIf .Cells(i, 2).Text = "True" Then
                        .Cells(i, 0).Text = "CTRL+" & .Cells(i, 4).Text
                    ElseIf .Cells(i, 3).Text = "True" Then
                        .Cells(i, 0).Text = "SHIFT+" & .Cells(i, 4).Text
                    Else
                        .Cells(i, 0).Text = .Cells(i, 4).Text
                    End If
                    .Rows(i).Locked = True
                Next
                If strl >= 0 Then SprShortcut.ActiveSheet.Rows(strl).Remove()
            End With
            ' Packages 1 and 6 get the DE caption, and every other package gets RE.
            If Util.PackageId = 1 Or Util.PackageId = 6 Then msgheader = "Shopaid.Net-DE" Else msgheader = "Shopaid.Net-RE"
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show(Util.FormatErrorMessage(ex, ErrorMsgFormat.Detailed), msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    Private Sub butCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butCancel.Click
        Dispose()
    End Sub

    Private Sub ShortcutHelp_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyUp
        Try
            If e.KeyCode = Keys.Escape Then
                ' Escape acts on the shared MyForms.FShortCutHelp instance rather than on Me.
                MyForms.FShortCutHelp.Visible = False
                MyForms.FShortCutHelp.Dispose()
            End If
        Catch ex As Exception
        End Try
    End Sub

End Class
