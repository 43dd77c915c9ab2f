Imports DevExpress.XtraEditors

''' <summary>
''' Entry of a new customer: name, address, city, pin code, phones and date of birth. Save gives
''' the customer the next free customer code, writes the customer and its statistics row of the
''' current month in one transaction, keeps what was entered in Util.NewCustInfo and clears the
''' screen for the next customer.
''' </summary>
Public Class CustomerNew
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' The fields are laid out by InitializeComponent, whose array order gives each one its row and
    ''' its tab order; the City box is stored as Address3 of the customer.
    ''' </summary>
    Friend WithEvents txtName As System.Windows.Forms.TextBox
    Friend WithEvents txtAddress1 As System.Windows.Forms.TextBox
    Friend WithEvents txtAddress2 As System.Windows.Forms.TextBox
    Friend WithEvents txtCity As System.Windows.Forms.TextBox
    Friend WithEvents txtPinCode As System.Windows.Forms.TextBox
    Friend WithEvents txtOfficePhone As System.Windows.Forms.TextBox
    Friend WithEvents txtMobile As System.Windows.Forms.TextBox
    Friend WithEvents dtpDateOfBirth As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblCode As DevExpress.XtraEditors.LabelControl
    Friend WithEvents btnSave As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnClose As DevExpress.XtraEditors.SimpleButton

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Me.txtName = New System.Windows.Forms.TextBox
        Me.txtAddress1 = New System.Windows.Forms.TextBox
        Me.txtAddress2 = New System.Windows.Forms.TextBox
        Me.txtCity = New System.Windows.Forms.TextBox
        Me.txtPinCode = New System.Windows.Forms.TextBox
        Me.txtOfficePhone = New System.Windows.Forms.TextBox
        Me.txtMobile = New System.Windows.Forms.TextBox
        Me.dtpDateOfBirth = New System.Windows.Forms.DateTimePicker
        Me.lblCode = New DevExpress.XtraEditors.LabelControl
        Me.btnSave = New DevExpress.XtraEditors.SimpleButton
        Me.btnClose = New DevExpress.XtraEditors.SimpleButton
        Me.SuspendLayout()
        Dim Fields() As System.Windows.Forms.Control = {txtName, txtAddress1, txtAddress2, txtCity, txtPinCode, txtOfficePhone, txtMobile, dtpDateOfBirth}
        Dim Captions() As String = {"Customer Name", "Address 1", "Address 2", "City", "Pin Code", "Office Phone", "Mobile", "Date of Birth"}
        Dim Names() As String = {"txtName", "txtAddress1", "txtAddress2", "txtCity", "txtPinCode", "txtOfficePhone", "txtMobile", "dtpDateOfBirth"}
        For i As Integer = 0 To Fields.Length - 1
            Dim Caption As New DevExpress.XtraEditors.LabelControl
            Caption.Location = New System.Drawing.Point(12, 15 + i * 30)
            Caption.Text = Captions(i) & " :"
            Me.Controls.Add(Caption)
            Fields(i).Location = New System.Drawing.Point(130, 12 + i * 30)
            Fields(i).Size = New System.Drawing.Size(250, 21)
            Fields(i).Name = Names(i)
            Fields(i).TabIndex = i
            Me.Controls.Add(Fields(i))
        Next
        Me.dtpDateOfBirth.ShowCheckBox = True
        Me.dtpDateOfBirth.Checked = False
        Me.lblCode.Location = New System.Drawing.Point(12, 260)
        Me.lblCode.Text = ""
        Me.btnSave.Location = New System.Drawing.Point(194, 285)
        Me.btnSave.Size = New System.Drawing.Size(90, 25)
        Me.btnSave.Text = "&Save"
        Me.btnSave.TabIndex = Fields.Length
        Me.btnClose.Location = New System.Drawing.Point(290, 285)
        Me.btnClose.Size = New System.Drawing.Size(90, 25)
        Me.btnClose.Text = "&Close"
        Me.btnClose.TabIndex = Fields.Length + 1
        Me.Controls.Add(Me.lblCode)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnClose)
        Me.ClientSize = New System.Drawing.Size(395, 322)
        Me.Name = "CustomerNew"
        Me.Text = "New Customer"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Private Sub btnSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSave.Click
        ' Only the name is required, and a blank or all-space name stops the save before any
        ' connection is opened.
        If Trim(txtName.Text) = "" Then
            XtraMessageBox.Show("Enter the Customer Name", Util.MsgHeader, MessageBoxButtons.OK, MessageBoxIcon.Information)
            txtName.Focus()
            Exit Sub
        End If
        Try
            ' ClearEntry is reached only after SaveCustomer returns, so on a failure the entries
            ' stay on screen and the user can save again.
            Dim Code As Integer = SaveCustomer()
            lblCode.Text = "Customer " & Trim(txtName.Text) & " saved with code " & Code
            ClearEntry()
        Catch ex As Exception
            XtraMessageBox.Show(Util.FormatErrorMessage(ex, ErrorMsgFormat.Detailed), Util.MsgHeader, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    ''' <summary>Writes the customer and returns its new code.</summary>
    Public Function SaveCustomer() As Integer
        Dim Con As IDbConnection = Util.GetConnection()
        Dim Trans As IDbTransaction = Nothing
        Try
            Con.Open()
            Trans = Con.BeginTransaction(IsolationLevel.ReadCommitted)
            Dim Today As Date = Util.GetDate(Con, Trans, "")
            ' Val reads the leading number of the last stored code, so a last code of 57 gives the
            ' new customer 58; the read runs in the same transaction as the insert.
            Dim Code As Integer = CInt(Val(Util.GetLastCode("Customers", "CustomerCode", Nothing, Con, Trans))) + 1

            Dim Cust As New Fennoren.DShopaid.Data4Sql.Customer(Con, Trans)
            Cust.Customercode = Code
            Cust.Customername = Trim(txtName.Text)
            Cust.Address1 = Trim(txtAddress1.Text)
            Cust.Address2 = Trim(txtAddress2.Text)
            Cust.Address3 = Trim(txtCity.Text)
            Cust.Pincode = Trim(txtPinCode.Text)
            Cust.Officephone = Trim(txtOfficePhone.Text)
            Cust.CPPhone = Trim(txtMobile.Text)
            ' With the date box unchecked, Dateofbirth is left unset rather than given the
            ' picker's shown date.
            If dtpDateOfBirth.Checked Then Cust.Dateofbirth = dtpDateOfBirth.Value.Date
            Cust.Creationdate = Today
            Cust.CreatedbyUser = Util.UserName
            Cust.isActive = True
            Cust.Update()

            Dim Statistics As New Fennoren.DShopaid.Data4Sql.CustomerTrans(Con, Trans)
            Statistics.Customercode = Code
            ' The statistics row is keyed by the first day of the current month on the date from
            ' Util.GetDate: a save on 15 Mar gives 1 Mar.
            Statistics.MonthOfStatistics = New Date(Today.Year, Today.Month, 1)
            Statistics.Update()
            ' Commit comes after both writes, so a failure in either is rolled back in the catch
            ' and neither row stays.
            Trans.Commit()

            ' A saved row object reads no more (its properties throw NoCurrentCustomerException), so
            ' what was entered is kept from the screen.
            Util.NewCustInfo.CustomerCode = Code
            Util.NewCustInfo.CustomerName = Trim(txtName.Text)
            Util.NewCustInfo.Address1 = Trim(txtAddress1.Text)
            Util.NewCustInfo.Address2 = Trim(txtAddress2.Text)
            Util.NewCustInfo.City = Trim(txtCity.Text)
            Util.NewCustInfo.PinCode = Trim(txtPinCode.Text)
            Util.NewCustInfo.OfficePhone = Trim(txtOfficePhone.Text)
            Util.NewCustInfo.Cpphone = Trim(txtMobile.Text)
            If dtpDateOfBirth.Checked Then Util.NewCustInfo.DateOfBirth = dtpDateOfBirth.Value.Date
            Return Code
        Catch ex As Exception
            ' Trans is Nothing when Open or BeginTransaction failed; a committed transaction has
            ' no connection, so a failure after Commit is rethrown without a rollback.
            If Not Trans Is Nothing AndAlso Not Trans.Connection Is Nothing Then Trans.Rollback()
            Throw
        Finally
            ' The connection is disposed on success and on failure alike.
            Con.Dispose()
        End Try
    End Function

    Private Sub ClearEntry()
        For Each Box As System.Windows.Forms.TextBox In New System.Windows.Forms.TextBox() {txtName, txtAddress1, txtAddress2, txtCity, txtPinCode, txtOfficePhone, txtMobile}
            Box.Text = ""
        Next
        ' Unchecking the date box means the next customer starts with no date of birth.
        dtpDateOfBirth.Checked = False
        txtName.Focus()
    End Sub

    Private Sub btnClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub
End Class
