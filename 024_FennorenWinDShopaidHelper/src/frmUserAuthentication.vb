Imports DevExpress.XtraEditors

''' <summary>
''' Supervisor authorisation of an option the signed-in user's role may not use by itself. A user
''' whose role allows the option (a non-zero value of the option for that role) signs in here with
''' name and password; the authorisation is recorded in UserAuthentication and the waiting screen
''' is resumed: its Ev handler is raised, or the form and control that asked get focus again.
''' What is asked for is set on the shared fields before the form is shown.
''' </summary>
Public Class frmUserAuthentication
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' These fields are Shared, so a value set for one request stays in place for every later
    ''' instance until a caller overwrites it.
    ''' </summary>
    Public Shared UserDataTable As DataTable
    Public Shared optGrp As Integer
    ''' <summary>
    ''' Looked up as ParameterKey in OptionParameter; when no row matches, CheckUser returns a
    ''' message that names this key.
    ''' </summary>
    Public Shared Key As String
    ''' <summary>
    ''' ModuleId and Reasonid are copied unchanged into the UserAuthentication row that CheckUser
    ''' writes.
    ''' </summary>
    Public Shared ModuleId As Integer
    Public Shared Reasonid As Integer
    ''' <summary>
    ''' Both are set by the second constructor and used after a success only when Ev is Nothing.
    ''' </summary>
    Public Shared frm As Form
    Public Shared ctr As Control
    Public Shared row As Integer
    Public Shared Col As Integer

    ''' <summary>Raised once the authorisation is granted.</summary>
    Public Ev As MyEvent1

    ''' <summary>True once a user was accepted.</summary>
    Public Authorised As Boolean

    Friend WithEvents lblUser As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblPassword As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblRemarks As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtUser As System.Windows.Forms.TextBox
    Friend WithEvents txtPassword As System.Windows.Forms.TextBox
    Friend WithEvents txtRemarks As System.Windows.Forms.TextBox
    Friend WithEvents btnOk As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnCancel As DevExpress.XtraEditors.SimpleButton

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>Authorisation asked by the control ctl of the form af.</summary>
    Public Sub New(ByVal af As Form, ByVal ctl As Control)
        ' Runs InitializeComponent first, then overwrites the shared frm and ctr for every
        ' instance.
        Me.New()
        frm = af
        ctr = ctl
    End Sub

    Private Sub InitializeComponent()
        Me.lblUser = New DevExpress.XtraEditors.LabelControl
        Me.lblPassword = New DevExpress.XtraEditors.LabelControl
        Me.lblRemarks = New DevExpress.XtraEditors.LabelControl
        Me.txtUser = New System.Windows.Forms.TextBox
        Me.txtPassword = New System.Windows.Forms.TextBox
        Me.txtRemarks = New System.Windows.Forms.TextBox
        Me.btnOk = New DevExpress.XtraEditors.SimpleButton
        Me.btnCancel = New DevExpress.XtraEditors.SimpleButton
        Me.SuspendLayout()
        Me.lblUser.Location = New System.Drawing.Point(12, 15)
        Me.lblUser.Text = "User Name :"
        Me.txtUser.Location = New System.Drawing.Point(110, 12)
        Me.txtUser.Size = New System.Drawing.Size(200, 21)
        Me.txtUser.Name = "txtUser"
        Me.lblPassword.Location = New System.Drawing.Point(12, 45)
        Me.lblPassword.Text = "Password :"
        Me.txtPassword.Location = New System.Drawing.Point(110, 42)
        Me.txtPassword.Size = New System.Drawing.Size(200, 21)
        Me.txtPassword.UseSystemPasswordChar = True
        Me.txtPassword.Name = "txtPassword"
        Me.lblRemarks.Location = New System.Drawing.Point(12, 75)
        Me.lblRemarks.Text = "Remarks :"
        Me.txtRemarks.Location = New System.Drawing.Point(110, 72)
        Me.txtRemarks.Size = New System.Drawing.Size(200, 21)
        Me.txtRemarks.Name = "txtRemarks"
        Me.btnOk.Location = New System.Drawing.Point(124, 105)
        Me.btnOk.Size = New System.Drawing.Size(90, 25)
        Me.btnOk.Text = "O&k"
        Me.btnCancel.Location = New System.Drawing.Point(220, 105)
        Me.btnCancel.Size = New System.Drawing.Size(90, 25)
        Me.btnCancel.Text = "&Cancel"
        Me.ClientSize = New System.Drawing.Size(325, 142)
        Me.Controls.Add(Me.lblUser)
        Me.Controls.Add(Me.txtUser)
        Me.Controls.Add(Me.lblPassword)
        Me.Controls.Add(Me.txtPassword)
        Me.Controls.Add(Me.lblRemarks)
        Me.Controls.Add(Me.txtRemarks)
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.btnCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.KeyPreview = True
        Me.Name = "frmUserAuthentication"
        Me.Text = "User Authentication"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Private Sub btnOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOk.Click
        Dim Con As IDbConnection = Nothing
        Try
            ' The single connection serves every lookup and the log insert, and the Finally block
            ' disposes it on every path, including the early Exit Sub.
            Con = Util.GetConnection()
            Con.Open()
            Dim Reason As String = CheckUser(Con)
            ' On a rejection the form stays open, the password is cleared and the user can try
            ' again.
            If Reason <> "" Then
                XtraMessageBox.Show(Reason, Util.MsgHeader, MessageBoxButtons.OK, MessageBoxIcon.Information)
                txtPassword.Text = ""
                txtUser.Focus()
                Exit Sub
            End If
            Authorised = True
            Util.UserAuthenticationOverrule = False
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            ' The form closes before Ev runs. If the handler throws, the catch below shows the
            ' error, but Authorised is already True and the log row is already written.
            Me.Close()
            ' A handler in Ev takes precedence, so frm and ctr are used only when no handler is
            ' set.
            If Not Ev Is Nothing Then
                Ev.Invoke(Me, System.EventArgs.Empty)
            ElseIf Not frm Is Nothing Then
                frm.Activate()
                If Not ctr Is Nothing Then ctr.Focus()
            End If
        Catch ex As Exception
            ' Any failure, such as connecting, querying or saving the log, is shown in detail and
            ' leaves the dialog open.
            XtraMessageBox.Show(Util.FormatErrorMessage(ex, ErrorMsgFormat.Detailed), Util.MsgHeader, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Finally
            If Not Con Is Nothing Then Con.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' "" when the user may authorise the option, else why not. When UserDataTable is given,
    ''' only the users it lists (column UserName) may authorise.
    ''' </summary>
    Private Function CheckUser(ByVal Con As IDbConnection) As String
        ' The trimmed name is used for the list check, the lookup and the log, while the password
        ' is compared exactly as typed.
        Dim Name As String = Trim(txtUser.Text)
        If Name = "" Then Return "Enter the User Name"
        If Not UserDataTable Is Nothing AndAlso UserDataTable.Columns.Contains("UserName") Then
            ' Single quotes are doubled so the filter stays valid, for example O'Neil becomes
            ' UserName='O''Neil'.
            If UserDataTable.Select("UserName='" & Replace(Name, "'", "''") & "'").Length = 0 Then Return "This user cannot authorise this option"
        End If
        Dim Authoriser As DataRow = Util.GetRowWithParameters("Select * From Users Where Username=@Name", Con, Nothing, "@Name", Name)
        ' An unknown name and a wrong password give the same message.
        If Authoriser Is Nothing Then Return "Invalid User Name or Password"
        If Convert.ToString(Authoriser("Password")) <> txtPassword.Text Then Return "Invalid User Name or Password"
        ' A DBNull in Disableuser counts as enabled.
        If Not IsDBNull(Authoriser("Disableuser")) AndAlso CBool(Authoriser("Disableuser")) Then Return "This user is disabled"

        Dim Option4User As DataRow = Util.GetRowWithParameters("Select * From OptionParameter Where Parameterkey=@Key", Con, Nothing, "@Key", Key)
        If Option4User Is Nothing Then Return "Option '" & Key & "' not found"
        Dim Allowed As String = ""
        Try
            ' The Option4Role row is matched on the option's parameter and group ids and on the
            ' authoriser's RoleId.
            Dim RoleOption As New Fennoren.DShopaid.Data4Sql.Option4Role("ParameterId=" & Val(Option4User("Parameterid")) & " and OptionGroupId=" & Val(Option4User("Optiongroupid")) & " and GroupId=" & Val(Authoriser("RoleId")), Con, Nothing, False)
            Allowed = Convert.ToString(RoleOption.ParameterValue)
        Catch ex As Fennoren.DShopaid.Option4RoleNotFoundException
        End Try
        ' For example, a value of "1" passes, while "" or "0" rejects.
        If Allowed = "" Or Allowed = "0" Then Return "This user cannot authorise this option"

        ' The log row is written only after every check has passed; UserName holds the signed-in
        ' user and Loginuser holds the authoriser.
        Dim Log As New Fennoren.DShopaid.Data4Sql.UserAuthentication(Con, Nothing)
        Log.UserName = Util.UserName
        Log.Loginuser = Name
        Log.AccessDate = Util.GetDate(Con, Nothing, "")
        Log.AccessTime = Util.GetDateTime(Con, Nothing)
        Log.Remarks = txtRemarks.Text
        Log.ModuleId = ModuleId
        Log.Reason = Reasonid
        Log.OptionGroupID = Val(Option4User("Optiongroupid"))
        Log.ParameterID = Val(Option4User("Parameterid"))
        ' If saving throws, the exception reaches btnOk_Click's catch and no authorisation is
        ' granted.
        Log.Update()
        Return ""
    End Function

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Because KeyPreview is set, Escape reaches the form even while a text box has focus.
    ''' </summary>
    Private Sub frmUserAuthentication_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then btnCancel.PerformClick()
    End Sub
End Class
