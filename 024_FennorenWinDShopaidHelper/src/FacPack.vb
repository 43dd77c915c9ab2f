Imports FarPoint.Win.Spread
Imports DevExpress.XtraEditors
Imports Fennoren.Win.DShopaid.Helper

Namespace Global.Fennoren.Win.Dshopaid.FacPack

    ''' <summary>
    ''' An accounts voucher (VoucherType, VoucherNumber, VoucherDate) opened for modification: its
    ''' amount and ledger lines are shown, its narration can be changed and saved. When no live
    ''' voucher matches, InvalidVoucher is set as the screen loads and a message says so.
    ''' </summary>
    Public Class FAVoucherEntry
        Inherits DevExpress.XtraEditors.XtraForm

        ''' <summary>
        ''' Only the date part of VoucherDate is used in the queries, so a time of day set by the
        ''' caller does not affect which voucher matches.
        ''' </summary>
        Public VoucherType As Integer
        Public VoucherNumber As String
        Public VoucherDate As Date
        ''' <summary>
        ''' Read only in Load, and only after a header row is found; it then decides whether Save is
        ''' enabled.
        ''' </summary>
        Public VoucherModification As Boolean
        ''' <summary>
        ''' Only ever set to True, in Load, when no header row matches.
        ''' </summary>
        Public InvalidVoucher As Boolean

        Friend WithEvents lblVoucher As DevExpress.XtraEditors.LabelControl
        Friend WithEvents txtNarration As System.Windows.Forms.TextBox
        Friend WithEvents sprVoucherTrans As FpSpread
        Friend WithEvents btnSave As DevExpress.XtraEditors.SimpleButton
        Private Panel As System.Windows.Forms.Panel

        ''' <summary>
        ''' Builds the layout in code: a 70-pixel panel docked at the top holds the label, narration
        ''' box and Save button, and the grid is added to the form below it.
        ''' </summary>
        Public Sub New()
            MyBase.New()
            Panel = New System.Windows.Forms.Panel
            Panel.Dock = System.Windows.Forms.DockStyle.Top
            Panel.Height = 70
            lblVoucher = New DevExpress.XtraEditors.LabelControl
            lblVoucher.Location = New System.Drawing.Point(8, 8)
            txtNarration = New System.Windows.Forms.TextBox
            txtNarration.Location = New System.Drawing.Point(8, 36)
            txtNarration.Size = New System.Drawing.Size(500, 21)
            txtNarration.Name = "txtNarration"
            btnSave = New DevExpress.XtraEditors.SimpleButton
            btnSave.Location = New System.Drawing.Point(516, 34)
            btnSave.Size = New System.Drawing.Size(90, 25)
            btnSave.Text = "&Save"
            Panel.Controls.Add(lblVoucher)
            Panel.Controls.Add(txtNarration)
            Panel.Controls.Add(btnSave)
            sprVoucherTrans = ViewGrid.NewGrid("sprVoucherTrans")
            Me.Controls.Add(sprVoucherTrans)
            Me.Controls.Add(Panel)
            Me.ClientSize = New System.Drawing.Size(640, 380)
            Me.Name = "FAVoucherEntry"
            Me.Text = "Voucher Modification"
        End Sub

        Private Sub FAVoucherEntry_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
            ' Each handler opens its own connection, and the Finally block disposes it even when
            ' Load leaves early through Exit Sub.
            Dim Con As IDbConnection = Util.GetConnection()
            Try
                Con.Open()
                ' Coalesce counts a null TransactionValidity as 0, so only headers whose validity
                ' is null or 0 are found. A header with validity 1 is reported as not found.
                Dim Header As DataTable = ViewGrid.Query("Select VoucherAmount, Narration From FAVoucherHeader Where VoucherID=@Type And VoucherNumber=@Number And VoucherDate=@Date And Coalesce(TransactionValidity,0)=0", _
                                                         Con, "@Type", VoucherType, "@Number", VoucherNumber, "@Date", VoucherDate.Date)
                ' On no match the label, narration and grid are left unfilled.
                If Header.Rows.Count = 0 Then
                    InvalidVoucher = True
                    XtraMessageBox.Show("Voucher " & VoucherNumber & " of " & Format(VoucherDate, "dd/MM/yyyy") & " not found", Util.MsgHeader, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If
                ' The amount is shown with two decimals, for example 1234.5 becomes "1234.50".
                lblVoucher.Text = "Voucher " & VoucherNumber & " of " & Format(VoucherDate, "dd/MM/yyyy") & "   Amount " & Format(Header.Rows(0)("VoucherAmount"), "0.00")
                ' Convert.ToString turns a DBNull narration into an empty string instead of
                ' throwing.
                txtNarration.Text = Convert.ToString(Header.Rows(0)("Narration"))
                ' The left join keeps transaction lines whose ledger is missing, leaving
                ' LedgerName empty. A ledger matches only when both LedgerId and SubID agree.
                ' Lines are shown in Sno order.
                ViewGrid.Fill(sprVoucherTrans, ViewGrid.Query("Select T.Sno, T.LedgerID, L.LedgerName, T.Amount From FAVoucherTrans T Left Join FALedgers L On L.LedgerId = T.LedgerID And L.SubID = T.SubID " & _
                    "Where T.VoucherID=@Type And T.VoucherNumber=@Number And T.VoucherDate=@Date Order By T.Sno", Con, "@Type", VoucherType, "@Number", VoucherNumber, "@Date", VoucherDate.Date))
                btnSave.Enabled = VoucherModification
            Finally
                Con.Dispose()
            End Try
        End Sub

        ''' <summary>Saves the narration, with the user and time of the modification.</summary>
        Private Sub btnSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSave.Click
            Dim Con As IDbConnection = Util.GetConnection()
            Try
                Con.Open()
                Using Cmd As IDbCommand = Con.CreateCommand()
                    ' The update also stamps ModifiedUser, ModifiedDate and ModifiedTime, and it
                    ' matches the voucher on the same three keys that Load used.
                    Cmd.CommandText = "Update FAVoucherHeader Set Narration=@Narration, ModifiedUser=@User, ModifiedDate=@Date, ModifiedTime=@Time Where VoucherID=@Type And VoucherNumber=@Number And VoucherDate=@VDate"
                    ' Values holds flat name and value pairs. The date and time come from Util on
                    ' this same connection.
                    Dim Values() As Object = {"@Narration", txtNarration.Text, "@User", Util.UserName, "@Date", Util.GetDate(Con, Nothing, ""), "@Time", Util.GetDateTime(Con, Nothing), _
                                              "@Type", VoucherType, "@Number", VoucherNumber, "@VDate", VoucherDate.Date}
                    ' i steps 0, 2, … 12 over the 14 entries, which makes seven parameters, each
                    ' named by Values(i) and valued by Values(i + 1).
                    For i As Integer = 0 To Values.Length - 2 Step 2
                        Dim P As IDbDataParameter = Cmd.CreateParameter()
                        P.ParameterName = CStr(Values(i))
                        P.Value = Values(i + 1)
                        Cmd.Parameters.Add(P)
                    Next
                    Cmd.ExecuteNonQuery()
                End Using
                XtraMessageBox.Show("Voucher modified", Util.MsgHeader, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Catch ex As Exception
                ' Any failure, including a failure to open the connection, is shown as a detailed
                ' message, and the Finally block still disposes the connection.
                XtraMessageBox.Show(Util.FormatErrorMessage(ex, ErrorMsgFormat.Detailed), Util.MsgHeader, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Finally
                Con.Dispose()
            End Try
        End Sub
    End Class
End Namespace
