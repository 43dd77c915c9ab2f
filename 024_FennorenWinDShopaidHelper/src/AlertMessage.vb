' Confirmation dialog that stores which button closed it in a shared flag. OK sets LoadOrCancel to
' True, Cancel sets it to False, and each then closes the form. On load, the title shows the
' company name with a package suffix chosen from Util.PackageId.
Imports DevExpress.XtraEditors
Partial Public Class AlertMessage
    Inherits DevExpress.XtraEditors.XtraForm
    ''' <summary>
    ''' Shared, so the value outlives the form. Closing the form any other way leaves the previous
    ''' value unchanged.
    ''' </summary>
    Public Shared LoadOrCancel As Boolean
    Dim DevMessageBox As DevExpress.XtraEditors.XtraMessageBox

    Private Sub AlertMessage_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Dim PkgName As String
            ' PackageId 1 or 6 gives the DE suffix, and any other value gives RE.
            If Util.PackageId = 1 Or Util.PackageId = 6 Then
                PkgName = "Shopaid.Net-DE"
            Else
                PkgName = "Shopaid.Net-RE"
            End If
            Me.Text = "Fennoren Pte Ltd(" & PkgName & ")"
            ' Makes OK the active control when the dialog opens.
            btnOK.Focus()

        Catch ex As Exception

        End Try
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try
            LoadOrCancel = True
            Me.Close()
        Catch ex As Exception
            XtraMessageBox.Show(Me, Util.FormatErrorMessage(ex, ErrorMsgFormat.Detailed), "CmdOk_Click", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    Private Sub Btncancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btncancel.Click
        Try
            LoadOrCancel = False
            Me.Close()
        Catch ex As Exception
            XtraMessageBox.Show(Me, Util.FormatErrorMessage(ex, ErrorMsgFormat.Detailed), "CmdOk_Click", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

End Class
