' Shows a popup menu of check items so the user can pick which field an autolist search on the
' caller's control uses. The menu is hosted on a 10-by-10 form. Load fills the menu from the
' visible masterautolist rows for the Master form id, or from a hard-coded list, and may append a
' "View ..." item that opens the master form through a registered menu handler. Paint opens the
' menu and pre-checks the field last stored in the control's Tag. A click writes the chosen item
' Id back to that Tag and closes the form. FLAG is the shared state that stops Paint from
' reopening the menu after it is closed, clicked or escaped, and ACtr, ActiveFrm and Master must
' be set before the form loads.
Imports Fennoren.Win.Shopaid4Sql
Imports Fennoren.Win.Shopaid
Imports Fennoren.win.DShopaid.Maintainence
Imports DevExpress.XtraEditors

Public Class FrmColPopUp
    Inherits DevExpress.XtraEditors.XtraForm
    Friend PopUpDs As DataSet
    ''' <summary>
    ''' The control whose search field is being chosen; the chosen Id is stored in its spread row
    ''' and column Tags or in its Parent.Tag.
    ''' </summary>
    Friend ACtr As Control
    Friend ActiveFrm As DevExpress.XtraEditors.XtraForm
    ''' <summary>
    ''' Form id of the calling form; the "View" item is offered only when it differs from Master.
    ''' </summary>
    Friend ActiveFormId As Integer
    ''' <summary>
    ''' Autolist master whose numeric value is used as the Formid in the queries below.
    ''' </summary>
    Friend Master As AUTOLISTMASTER
    Dim msgheader As String
    Private MasterList As Fennoren.DShopaid.Data4Sql.MasterAutolist
    Dim Con As IDbConnection
    ''' <summary>
    ''' Set once the menu has been closed, clicked or escaped, so later Paint events do not reopen
    ''' it.
    ''' </summary>
    Dim FLAG As Boolean
    Dim DevExMessageBox As DevExpress.XtraEditors.XtraMessageBox
    ''' <summary>
    ''' True when the hard-coded list was loaded; Paint then defaults to item 2 instead of the
    ''' configured field order.
    ''' </summary>
    Dim fixedautolistfalg As Boolean = False
    ''' <summary>
    ''' True only when a "View" item was appended as the last bar item; Column_Click relies on that
    ''' position.
    ''' </summary>
    Dim MasterExists As Boolean
    Public Sub new()
        MyBase.new()
        InitializeComponent()
    End Sub
    ''' <summary>
    ''' Clears old items first, so repeated calls do not duplicate menu entries.
    ''' </summary>
    Public Sub LoadPopUp()
        Try
            BarManager.Items.Clear()
            ColPopUp.ItemLinks.Clear()
            ' The fixed product list applies to every control except one named SPRENTER (compared
            ' case-insensitively), which falls through to the configurable list.
            If Util.FixedProductAutoList And Me.Master = AUTOLISTMASTER.PRODUCT Then
                If UCase(Me.ACtr.Name) <> "SPRENTER" Then
                    Call LoadFixedProductList()
                    Me.fixedautolistfalg = True
                    Exit Sub
                End If
            End If
            If Util.FixedCustomerAutoList And Me.Master = AUTOLISTMASTER.CUSTOMER Then
                ' LoadFixedProductList itself branches on Master, so the customer list is built
                ' here.
                Call LoadFixedProductList()
                Me.fixedautolistfalg = True
                Exit Sub
            End If

            Con = Util.UserCon
            ' FieldOrder becomes each item's Id. Paint focuses ItemLinks(Id - 1), so the two line
            ' up only when the visible FieldOrder values run 1, 2, 3 without gaps.
            PopUpDs = Util.GetDataSet4Query("SELECT FieldOrder,FieldName FROM masterautolist where Formid = " & Me.Master & _
            " and Visible = 1 Order By FieldOrder", Nothing)
            ' Holds the Searchmode=1 row, whose CustomizeFieldOrder is Paint's default selection
            ' when the control's Tag holds nothing.
            Me.MasterList = New Fennoren.DShopaid.Data4Sql.MasterAutolist("Formid = " & Me.Master & " and  Searchmode=1", Con, Nothing, False)

            Dim DR As DataRow
            Dim Col As DevExpress.XtraBars.BarCheckItem
            For Each DR In PopUpDs.Tables(0).Rows
                Col = New DevExpress.XtraBars.BarCheckItem
                Col.Id = DR.Item("FieldOrder")
                Col.Caption = DR.Item("FieldName")
                AddHandler Col.ItemClick, AddressOf Column_Click
                BarManager.Items.Add(Col)
                ColPopUp.ItemLinks.Add(Col)
            Next
            ' Failures while adding the "View" item are swallowed, so the column list still shows.
            Try
                If Me.Master <> Me.ActiveFormId Then
                    Dim MF As New Fennoren.DShopaid.Data4Sql.MasterForm("FormId = " & Me.Master, Util.UserCon, Nothing)

                    ' A zero menu id means no permission entry, and no "View" item is added.
                    If MF.CheckPermission4MenuId <> 0 Then
                        If Util.gotPermission(MF.CheckPermission4MenuId) Then


                            If MF.IsMaster And Convert.ToString(MF.FormCaption) <> "" Then
                                Col = New DevExpress.XtraBars.BarCheckItem
                                Col.Id = MF.FormID
                                Col.Caption = " View " & MF.FormCaption
                                AddHandler Col.ItemClick, AddressOf Column_Click
                                BarManager.Items.Add(Col)
                                ColPopUp.ItemLinks.Add(Col)
                                Me.MasterExists = True
                                Util.ActivePopupForm = Me.ActiveFrm
                                ' Stores the caller's bounds as "X|Y|Width|Height"; a form at
                                ' 100,50 sized 800x600 gives "100|50|800|600".
                                Util.ActivePopupLocation = Me.ActiveFrm.Location.X.ToString & "|" & Me.ActiveFrm.location.Y.ToString & "|" & Me.ActiveFrm.Width.ToString & "|" & Me.ActiveFrm.Height.ToString
                            End If
                        End If
                    End If
                End If
            Catch ex As Exception
            End Try
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show(Util.FormatErrorMessage(ex, ErrorMsgFormat.Detailed), msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub
    Private Sub Column_Click(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
        Try


            ' The "View" item is always added last, so it is recognised as the final bar item
            ' while MasterExists is set.
            If e.Item Is Me.BarManager.Items.Item(Me.BarManager.Items.Count - 1) And Me.MasterExists Then
                Dim BarItem As New DevExpress.XtraBars.BarButtonItem
                Dim MF As New Fennoren.DShopaid.Data4Sql.MasterForm("FormId = " & Me.Master, Util.UserCon, Nothing)
                If MF.CheckPermission4MenuId <> 0 Then
                    If Util.gotPermission(MF.CheckPermission4MenuId) Then
                        BarItem.Name = Convert.ToString(MF.FormCaption.Trim)
                        BarItem.Caption = Convert.ToString(MF.FormCaption.Trim)
                        ' Builds a synthetic click whose item is named after the trimmed form
                        ' caption, so the registered menu handler behaves as if the menu entry
                        ' were clicked.
                        Dim EE As New DevExpress.XtraBars.ItemClickEventArgs(BarItem, Nothing)
                        ' When no handler is registered under the caption, the click does nothing.
                        If Util.ht_MenuEvent.Contains(MF.FormCaption.Trim) Then
                            Util.ActivePopupForm.Hide()
                            Dim ItemClick As DevExpress.XtraBars.ItemClickEventHandler = Util.ht_MenuEvent.Item(MF.FormCaption.Trim)
                            ItemClick.Invoke(sender, EE)
                        End If
                    End If
                End If


                Exit Sub
            End If
            ' Matches the spread by type name; the chosen Id is written to both the active row and
            ' active column Tags, and Paint later reads the row Tag.
            If Me.ACtr.GetType.Name = "FpSpread" Then
                DirectCast(Me.ACtr, FarPoint.Win.Spread.FpSpread).ActiveSheet.Rows(DirectCast(Me.ACtr, FarPoint.Win.Spread.FpSpread).ActiveSheet.ActiveRowIndex).Tag = e.Item.Id
                DirectCast(Me.ACtr, FarPoint.Win.Spread.FpSpread).ActiveSheet.Columns(DirectCast(Me.ACtr, FarPoint.Win.Spread.FpSpread).ActiveSheet.ActiveColumnIndex).Tag = e.Item.Id
            Else
                Me.ACtr.Parent.Tag = e.Item.Id
            End If
            ' Every bar item is a BarCheckItem, so the cast in ClearChecks holds.
            ClearChecks(e.Item)
            Me.Close()

            Me.FLAG = True
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show(Util.FormatErrorMessage(ex, ErrorMsgFormat.Detailed), msgheader, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
        End Try
    End Sub
    ''' <summary>
    ''' Unchecks every item except those sharing the clicked item's Id.
    ''' </summary>
    Private Sub ClearChecks(ByVal BI As DevExpress.XtraBars.BarItem)
        Dim BarItem As DevExpress.XtraBars.BarItem
        For Each BarItem In Me.BarManager.Items
            If BarItem.Id <> BI.Id Then DirectCast(BarItem, DevExpress.XtraBars.BarCheckItem).Checked = False
        Next
    End Sub
    ''' <summary>
    ''' Escape only sets FLAG. Every key press is suppressed, whichever key it is.
    ''' </summary>
    Private Sub FrmColPopUp_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        Try
            If e.KeyCode = System.Windows.Forms.Keys.Escape Then
                Me.FLAG = True
            End If
            e.SuppressKeyPress = True
            e.Handled = False
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show(Util.FormatErrorMessage(ex, ErrorMsgFormat.Detailed), msgheader, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
        End Try


    End Sub
    Private Sub FrmColPopUp_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            Me.MasterExists = False
            LoadPopUp()
            Me.ActiveFrm.AccessibleName = "1"
            ' Shrinks the host form so mainly the popup menu is visible.
            Me.Size = New Size(10, 10)
            ' Package ids 1 and 6 get the "-DE" message header, and all others get "-RE".
            If Util.PackageId = 1 Or Util.PackageId = 6 Then
                msgheader = "Shopaid.Net-DE"
            Else
                msgheader = "Shopaid.Net-RE"
            End If
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show(Util.FormatErrorMessage(ex, ErrorMsgFormat.Detailed), msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub
    ''' <summary>
    ''' Runs on each repaint until FLAG is set; the Opened check keeps the menu from being shown
    ''' twice.
    ''' </summary>
    Private Sub FrmColPopUp_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        Try
            If Not Me.FLAG Then
                If Not Me.ColPopUp.Opened Then Me.ColPopUp.ShowPopup(Me.Location)
                Dim RowIndex As Integer
                If Me.ACtr.GetType.Name = "FpSpread" Then
                    ' A non-numeric or empty Tag yields 0, which selects the default item below.
                    If Not Integer.TryParse(DirectCast(Me.ACtr, FarPoint.Win.Spread.FpSpread).ActiveSheet.Rows(DirectCast(Me.ACtr, FarPoint.Win.Spread.FpSpread).ActiveSheet.ActiveRowIndex).Tag, RowIndex) Then
                        RowIndex = 0
                    End If
                Else
                    If Not Integer.TryParse(Me.ACtr.Parent.Tag, RowIndex) Then
                        RowIndex = 0
                    End If
                End If

                ' For example, a stored Tag of "3" focuses ItemLinks(2) and checks the item with
                ' Id 3.
                If RowIndex > 0 Then
                    ColPopUp.ItemLinks(RowIndex - 1).Focus()
                    DirectCast(Me.BarManager.Items.FindById(RowIndex), DevExpress.XtraBars.BarCheckItem).Checked = True
                Else
                    If Not Me.fixedautolistfalg Then
                        ColPopUp.ItemLinks(Me.MasterList.CustomizeFieldOrder - 1).Focus()
                        DirectCast(Me.BarManager.Items.FindById(Me.MasterList.CustomizeFieldOrder), DevExpress.XtraBars.BarCheckItem).Checked = True
                    Else
                        ' Item 2 is ProductName or CustomerName in the fixed lists.
                        ColPopUp.ItemLinks(2 - 1).Focus()
                        DirectCast(Me.BarManager.Items.FindById(2), DevExpress.XtraBars.BarCheckItem).Checked = True
                    End If
                End If
            End If
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show(Util.FormatErrorMessage(ex, ErrorMsgFormat.Detailed), msgheader, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
        End Try
    End Sub

    ''' <summary>
    ''' Closing the menu by any route also closes the host form.
    ''' </summary>
    Private Sub ColPopUp_CloseUp(ByVal sender As Object, ByVal e As System.EventArgs) Handles ColPopUp.CloseUp
        Try
            Me.FLAG = True
            Me.Close()
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show(Util.FormatErrorMessage(ex, ErrorMsgFormat.Detailed), msgheader, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
        End Try
    End Sub
    ''' <summary>
    ''' Builds the hard-coded list for customers or products. Unlike LoadPopUp, it adds the "View"
    ''' item without the permission or ActiveFormId checks.
    ''' </summary>
    Private Sub LoadFixedProductList()
        Dim Col As New DevExpress.XtraBars.BarCheckItem
        Try
            Dim FixedStair As New Hashtable

            If Me.Master = AUTOLISTMASTER.CUSTOMER Then
                FixedStair.Add(1, "CustomerCode")
                FixedStair.Add(2, "CustomerName")
                FixedStair.Add(3, "Pincode")
                FixedStair.Add(4, "Phone")
                FixedStair.Add(5, "Address1")
                FixedStair.Add(6, "Officephone")
                FixedStair.Add(7, "CPPhone")
            ElseIf Util.PackageId = 2 Then
                FixedStair.Add(1, "P_code")
                FixedStair.Add(2, "ProductName")
                FixedStair.Add(3, "Rack")
                FixedStair.Add(4, "Stock")
                FixedStair.Add(5, "UnitDescription")
                FixedStair.Add(6, "MRP")
            Else
                FixedStair.Add(1, "P_code")
                FixedStair.Add(2, "ProductName")
                FixedStair.Add(3, "Pack")
                FixedStair.Add(4, "Division")
                FixedStair.Add(5, "Stock")
                FixedStair.Add(6, "MRP")
            End If

            Dim i As Integer
            ' Reads the Hashtable by integer key 1..Count, so menu order follows the keys rather
            ' than the table's internal order.
            For i = 1 To FixedStair.Count
                Col = New DevExpress.XtraBars.BarCheckItem
                Col.Caption = FixedStair.Item(i)
                Col.Id = i

                AddHandler Col.ItemClick, AddressOf Column_Click
                BarManager.Items.Add(Col)
                ColPopUp.ItemLinks.Add(Col)
            Next

            Try
                Dim MF As New Fennoren.DShopaid.Data4Sql.MasterForm("FormId = " & Me.Master, Util.UserCon, Nothing)
                If MF.IsMaster And Convert.ToString(MF.FormCaption) <> "" Then
                    Col = New DevExpress.XtraBars.BarCheckItem
                    Col.Id = MF.FormID
                    Col.Caption = " View " & MF.FormCaption
                    AddHandler Col.ItemClick, AddressOf Column_Click
                    BarManager.Items.Add(Col)
                    ColPopUp.ItemLinks.Add(Col)
                    Me.MasterExists = True
                    Util.ActivePopupForm = Me.ActiveFrm
                    Util.ActivePopupLocation = Me.ActiveFrm.Location.X.ToString & "|" & Me.ActiveFrm.location.Y.ToString & "|" & Me.ActiveFrm.Width.ToString & "|" & Me.ActiveFrm.Height.ToString
                End If
            Catch ex As Exception
            End Try

        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show(Util.FormatErrorMessage(ex, ErrorMsgFormat.Detailed), msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

End Class
