Imports FarPoint.Win.Spread

''' <summary>
''' A borderless window laid over a grid cell whose text is too long for its column: it shows the
''' whole text of the cell (row M_RowIndex, column M_ColIndex of M_Activectrl) while the grid
''' keeps the focus. It closes when clicked, when Escape is pressed on it, or when the next
''' overlay is opened; Util.IsShow is cleared when it closes.
''' </summary>
Public Class FrmDisplay
    Inherits DevExpress.XtraEditors.XtraForm

    Public M_Activectrl As FpSpread
    Public M_Activefrm As DevExpress.XtraEditors.XtraForm
    Public M_RowIndex As Integer
    Public M_ColIndex As Integer
    Public M_X As Integer
    Public M_Y As Integer
    Public M_maxlen As Integer

    Friend WithEvents TxtString As System.Windows.Forms.TextBox

    Public Sub New()
        MyBase.New()
        Me.TxtString = New System.Windows.Forms.TextBox
        Me.TxtString.ReadOnly = True
        Me.TxtString.Location = New System.Drawing.Point(0, 0)
        Me.TxtString.Name = "TxtString"
        Me.Controls.Add(Me.TxtString)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.ShowInTaskbar = False
        Me.Name = "FrmDisplay"
    End Sub

    Private Sub TxtString_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtString.Click
        Me.Close()
    End Sub

    Private Sub TxtString_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtString.KeyDown
        If e.KeyCode = Keys.Escape Then Me.Close()
    End Sub

    Private Sub FrmDisplay_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Util.IsShow = False
        If Not M_Activectrl Is Nothing Then M_Activectrl.Focus()
    End Sub
End Class
