' Collects free-text remarks in a dialog that hides itself instead of closing, so the caller can
' still read TxtRemarks afterwards. OK and Cancel record the outcome in the shared
' Util.RemarksCancelled flag, and Cancel also clears the text. Escape hides the form without
' setting the flag.
Partial Public Class Remarks

    Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()


        'Add any initialization after the InitializeComponent() call

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        TxtRemarks.Text = ""
        Util.RemarksCancelled = True
        Me.Hide()
    End Sub

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        Util.RemarksCancelled = False
        Me.Hide()
    End Sub

    Private Sub Remarks_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyUp
        Try
            If e.KeyCode = Keys.Escape Then
                Me.Hide()
            End If
        Catch ex As Exception
        End Try
    End Sub

End Class
