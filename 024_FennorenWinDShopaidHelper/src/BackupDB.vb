' Shows the progress of a database backup that runs on a background thread. On load the form
' stores itself in Util.frmdb and starts a thread that passes the form to Util.databasebackup. The
' public update methods change its labels, progress bar and visibility. Closing is cancelled while
' Util.bBackupcompleted is False.
Imports System.Threading
Imports DevExpress.XtraEditors
Public Class BackupDB
    Public MenuId As Integer
    Public BackupFrequency() As Integer
    Public destinpath() As String
    Public Destpath As String
    Public backupStartedDate() As Date
    Public BackupEndedDate() As Date
    Public bkuppath() As String
    Public SysName() As String
    Dim SyName As String
    Dim bakupmode As Integer
    Public bkupmode() As Integer
    Public Utag As Integer
    Private DevExMessageBox As DevExpress.XtraEditors.XtraMessageBox
    Public Backuppath As String
    Dim Filename As String
    Public svalue(50) As Boolean
    Public updtag(50) As String

    Dim A As Integer
    Dim bkupthread As Thread

    ''' <summary>
    ''' Cancels every close request while the shared Util.bBackupcompleted flag is False.
    ''' </summary>
    Private Sub MyClose(ByVal Sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        If Util.bBackupcompleted = False Then
            e.Cancel = True
        End If
    End Sub
    Private Sub BackupDB_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Set before the thread starts, so Util.frmdb already holds this form when
            ' databasebackup begins.
            Util.frmdb = Me
            bkupthread = New Thread(AddressOf Me.Display)
            bkupthread.Name = "Backup Thread"
            ' A background thread does not keep the process alive once all foreground threads have
            ' ended.
            bkupthread.IsBackground = True
            Application.DoEvents()
            bkupthread.Start()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub Display()
        Util.databasebackup(Me)
    End Sub
    Public Sub Updatepercentlbl(ByVal per As String)
        Try
            lblPercent.Text = per
        Catch ex As Exception
        End Try
    End Sub
    Public Sub updateprogress(ByVal value1 As String)
        Try
            ' A non-numeric string makes CInt throw, and the empty Catch leaves the bar at its old
            ' value.
            PrgBkup.Value = CInt(value1)
        Catch ex As Exception
        End Try
    End Sub
    Public Sub closeform()
        ' Hides the form instead of closing it, so the Closing handler is not raised.
        Me.Visible = False
    End Sub
    Public Sub updateLabel(ByVal sTxt As String)
        Try

            lblMessage.Text = sTxt
            ' Only this exact text hides picbkup; any other wording leaves it visible.
            If lblMessage.Text = "Backup process Completed.." Then
                picbkup.Visible = False

            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' This method and updateLabel2 have no Try block, so their exceptions reach the caller.
    ''' </summary>
    Public Sub updateLabel1(ByVal sTxt1 As String)
        lblmessage1.Text = sTxt1
    End Sub
    Public Sub updateLabel2(ByVal sTxt2 As String)
        lblMessage2.Text = sTxt2
    End Sub
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick

    End Sub

Private Sub LabelControl1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblMessage2.Click

    End Sub
End Class
