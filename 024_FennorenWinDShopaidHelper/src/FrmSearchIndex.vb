' Pops up a pick-list grid (FpAutoList) beside a text editor or a spread cell, fills it from a
' table query or a stored procedure, and passes the chosen row back to the calling control.
' ShowSpreadList and ShowList fill the grid from AutoList, and ShowProdList fills it from
' dsp_ProductsList. The shared AutoSuggestBox4Spread builds a list for each search from the
' procedure that matches the AUTOLISTMASTER value, filtered by the calling cell's text. Every path
' sizes the grid from column widths, numbers up to nine row headers, and places the window by
' adding offsets to the MDI and form locations. The key and click handlers then read module-level
' state that the show routines set first: Ctrl (0 for a text editor, 1 for a spread), Util.ACctrl
' or Util.AcSpCtrl, SpreadRowIndex, SearchColumn and IsShowing, which must be True before
' FpAutoList_KeyDown acts at all.
Imports FarPoint.Win.Spread
Imports Fennoren.DShopaid.Data4Sql
Imports Fennoren.DShopaid
Imports DevExpress.XtraEditors
Imports System.Data.SqlClient

Public Class FrmSearchIndex
    ''' <summary>
    ''' FpAutoList_KeyDown invokes Ev and Ev2 after a numbered pick, with a carriage-return key
    ''' press and an Enter key event, so the caller reacts as though Enter had been pressed.
    ''' </summary>
    Public Ev As MyEvent
    Public Ev2 As MyEvent2
    ''' <summary>
    ''' Instance copies of the calling control; the key handlers read the Util copies that are set
    ''' alongside them.
    ''' </summary>
    Dim ACctrl As Control
    Dim AcSpCtrl As FarPoint.Win.Spread.FpSpread
    ''' <summary>
    ''' Receives the 1-based picked row, or a column index, in its Tag, and the value is copied to
    ''' its parent's Tag. It must have a parent, or those assignments throw and the handler's
    ''' message box appears.
    ''' </summary>
    Friend ACtr As System.Windows.Forms.Control
    Dim SpreadHeaderColor As New GradientTextCellType
    Public M_Activefrm As System.Windows.Forms.Form
    ''' <summary>
    ''' These M_ fields are filled by AutoSuggestBox4Spread only when it creates a new list, that is
    ''' while IsShowing is False, so a list already on screen keeps the settings it was opened with.
    ''' </summary>
    Public M_Activectrl As FarPoint.Win.Spread.FpSpread
    Public M_X As Short
    Public M_Y As Short
    Public M_Master As AUTOLISTMASTER
    Public M_RowIndex As Integer
    Public M_RowTag As Boolean = False
    Public M_Ev As MyEvent = Nothing
    Public M_Ev2 As MyEvent2 = Nothing
    Public M_ExtraParam As MyParameterCollection = Nothing
    Public M_ExtraParamWithSign As MyParameterCollection = Nothing
    Public M_AutoCorrect As Boolean
    Public M_AssignExtraInfo As MyParameterCollection
    Public M_DB As String = ""
    Public M_MultiOrgProduct As Boolean = False
    Public M_Style As ORIENTATION
    ''' <summary>
    ''' Shared caption for every message box in this class, chosen in the Load handler.
    ''' </summary>
    Public Shared msgheader As String
    Public Shared DevExMessageBox As DevExpress.XtraEditors.XtraMessageBox
    Public Event KeyEvents As EventHandler

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Applies the gradient header type to every column header, the row-header column and the sheet
    ''' corner, then picks the message caption: PackageId 1 or 6 gives one caption, and any other
    ''' value gives the other.
    ''' </summary>
    Private Sub SpreadList_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        FpAutoList.ActiveSheet.ColumnHeader.Cells(0, 0, 0, FpAutoList.ActiveSheet.ColumnCount - 1).CellType = SpreadHeaderColor
        FpAutoList.ActiveSheet.RowHeader.Cells(0, 0, FpAutoList.ActiveSheet.RowCount - 1, 0).CellType = SpreadHeaderColor
        FpAutoList.ActiveSheet.SheetCornerStyle.CellType = SpreadHeaderColor
        SpreadHeaderColor.TopColor = Color.LightBlue
        SpreadHeaderColor.BottomColor = Color.White
        FpAutoList.ActiveSheet.ColumnHeader.Rows(0).ForeColor = Color.Black
        FpAutoList.Invalidate()
        If PackageId = 1 Or PackageId = 6 Then
            msgheader = "Shopaid.Net-DE"
        Else
            msgheader = "Shopaid.Net-RE"
        End If
    End Sub

    ''' <summary>
    ''' Lists the rows of AutoList(...) under a text-editor control. ColWidth needs keys 1 to Count,
    ''' and column i takes key i+1; for example, {1:80, 2:200} gives widths 80 and 200 and a grid
    ''' 280 wide. An empty result only hides the grid and leaves the window as it was.
    ''' </summary>
    Public Sub ShowSpreadList(ByVal AssignField As String, ByVal SearchField As String, ByVal UniqueField As String, ByVal Tname As String, ByVal Criteria As String, ByVal Activectrl As Control, ByVal Activefrm As System.Windows.Forms.Form, ByRef ColWidth As Hashtable)
        Try
            ' Ctrl 0 makes FpAutoList_KeyUp handle Escape against Util.ACctrl instead of a spread.
            Ctrl = 0
            Dim tbl As DataTable
            tbl = AutoList(AssignField, SearchField, UniqueField, Tname, Criteria)
            If tbl.Rows.Count > 0 Then
                FpAutoList.Visible = True
                FpAutoList.DataSource = tbl
                FMDIForm = New MDIForm
                ACctrl = Activectrl
                ' TryCast leaves Util.ACctrl as Nothing when the caller is not a DevExpress
                ' TextEdit; Escape in FpAutoList_KeyUp then fails on it and shows the message box.
                Util.ACctrl = TryCast(Activectrl, DevExpress.XtraEditors.TextEdit)
                ' The width starts at zero and grows by each column's width in the loop below.
                FpAutoList.Width = 0
                FpAutoList.ActiveSheet.RowHeader.Columns(0).Width = 25
                Dim i, row, rowcount As Integer
                For i = 0 To ColWidth.Count - 1
                    FpAutoList.Sheets(0).Columns(i).Width = CSng(ColWidth.Item(i + 1))
                    FpAutoList.Width += ColWidth.Item(i + 1)
                Next
                ' Only the first nine rows are numbered when there are more than ten: 25 rows give
                ' headers 1-9, 10 rows give 1-10, and 7 rows give 1-7.
                If tbl.Rows.Count > 10 Then rowcount = 9 Else rowcount = tbl.Rows.Count
                For i = 0 To rowcount - 1
                    FpAutoList.ActiveSheet.RowHeader.Cells(i, 0).Text = CStr(i + 1)
                Next
                ' The window size comes from FSpreadList's grid, and FSpreadList is the form
                ' shown, placed and made topmost below.
                FSpreadList.Height = FSpreadList.FpAutoList.Height
                FSpreadList.Width = FSpreadList.FpAutoList.Width

                FSpreadList.StartPosition = System.Windows.Forms.FormStartPosition.Manual
                ' A control placed directly on the form is positioned from its own location; a
                ' control inside a container also adds the container's location. For example, MDI
                ' at Y 0, form at Y 10 and a control at Y 100 directly on the form give Top
                ' 0+10+84+100+25 = 219.
                If Activectrl.Parent.Name = Activefrm.Name Then
                    FSpreadList.Top = FMDIForm.Location.Y + Activefrm.Location.Y + 84 + Activectrl.Location.Y + 25
                Else
                    FSpreadList.Top = FMDIForm.Location.Y + Activefrm.Location.Y + 84 + Activectrl.Location.Y + Activectrl.Parent.Location.Y + 25
                End If
                ' Left adds 5 to the same sums, without the 25, and the nested case again adds the
                ' parent's X.
                If Activectrl.Parent.Name = Activefrm.Name Then
                    FSpreadList.Left = FMDIForm.Location.X + 5 + Activefrm.Location.X + Activectrl.Location.X
                Else
                    FSpreadList.Left = FMDIForm.Location.X + 5 + Activefrm.Location.X + Activectrl.Location.X + Activectrl.Parent.Location.X
                End If
                FSpreadList.MdiParent = Me.MdiParent
                FSpreadList.BringToFront()
                FSpreadList.TopMost = True
                FSpreadList.Show()
                ' Focus goes back to the caller while the list stays on top.
                Activectrl.Focus()
            Else
                FpAutoList.Visible = False
            End If

        Catch ex As Exception
            Throw ex            'Raise the error message instead of swallowing the error
        End Try
    End Sub
    ''' <summary>
    ''' Follows the same flow as ShowSpreadList for a spread caller, but the position comes from
    ''' PosX and PosY instead of the control's location. The shown grid's RowCount is also set to
    ''' the table's row count.
    ''' </summary>
    Public Sub ShowList(ByVal AssignField As String, ByVal SearchField As String, ByVal UniqueField As String, ByVal Tname As String, ByVal Criteria As String, ByVal Activectrl As FarPoint.Win.Spread.FpSpread, ByVal Activefrm As System.Windows.Forms.Form, ByRef ColWidth As Hashtable, ByVal PosX As Short, ByVal PosY As Short)
        Try
            ' Ctrl 1 makes the Escape and pick handlers work on Util.AcSpCtrl.
            Ctrl = 1
            Dim tbl As DataTable
            tbl = AutoList(AssignField, SearchField, UniqueField, Tname, Criteria)
            If tbl.Rows.Count > 0 Then
                FpAutoList.Visible = True
                FpAutoList.DataSource = tbl
                FMDIForm = New MDIForm
                AcSpCtrl = Activectrl
                Util.AcSpCtrl = Activectrl
                FpAutoList.Width = 0
                Dim i, row, rowcount As Integer
                For i = 0 To ColWidth.Count - 1
                    FpAutoList.Sheets(0).Columns(i).Width = CSng(ColWidth.Item(i + 1))
                    FpAutoList.Width += ColWidth.Item(i + 1)
                Next
                FpAutoList.ActiveSheet.RowHeader.Columns(0).Width = 25
                If tbl.Rows.Count > 10 Then rowcount = 9 Else rowcount = tbl.Rows.Count
                For i = 0 To rowcount - 1
                    FpAutoList.ActiveSheet.RowHeader.Cells(i, 0).Text = CStr(i + 1)
                Next
                FSpreadList.Height = FSpreadList.FpAutoList.Height
                FSpreadList.Width = FSpreadList.FpAutoList.Width

                FSpreadList.StartPosition = System.Windows.Forms.FormStartPosition.Manual
                ' PosX is added to Top and PosY to Left: with the MDI form and the form at 0, PosX
                ' 120 and PosY 40 give Top 204 and Left 45.
                FSpreadList.Top = FMDIForm.Location.Y + Activefrm.Location.Y + 84 + PosX
                FSpreadList.Left = FMDIForm.Location.X + 5 + Activefrm.Location.X + PosY
                FSpreadList.MdiParent = Me.MdiParent
                FSpreadList.BringToFront()
                FSpreadList.TopMost = True
                ' Row count is forced to the table size so the grid shows exactly the fetched
                ' rows.
                FSpreadList.FpAutoList.ActiveSheet.RowCount = tbl.Rows.Count
                FSpreadList.Show()
                Activectrl.Focus()
            Else
                FpAutoList.Visible = False
            End If
        Catch ex As Exception
            Throw ex 'Raise the error message instead of swallowing the error
        End Try
    End Sub

    ''' <summary>
    ''' With ProcedureName True the products are those whose name starts with ProcedureValue,
    ''' which gets a trailing %, so "Para" is sent as "Para%"; otherwise every product is listed.
    ''' </summary>
    Public Sub ShowProdList(ByVal Activectrl As FarPoint.Win.Spread.FpSpread, ByVal Activefrm As System.Windows.Forms.Form, ByRef ColWidth As Hashtable, ByVal PosX As Short, ByVal PosY As Short, Optional ByVal ProcedureName As Boolean = False, Optional ByVal ProcedureValue As String = Nothing)
        Try
            Ctrl = 1
            Dim tbl As DataTable
            If ProcedureName = True Then
                Dim ds As DataSet
                ds = GetDataSet4StoredProcedure("dsp_ProductsList", ProcedureValue & "%", "@Pname")
                tbl = ds.Tables(0)
            Else
                ' With no name given, the same procedure lists every product.
                tbl = GetDataSet4StoredProcedure("dsp_ProductsList", "%", "@Pname").Tables(0)
            End If
            If tbl.Rows.Count > 0 Then
                FpAutoList.Visible = True
                FpAutoList.DataSource = tbl
                FMDIForm = New MDIForm
                ' Only Util.AcSpCtrl is set here, and the key handlers read it.
                Util.AcSpCtrl = Activectrl
                FpAutoList.Width = 0
                Dim i, row, rowcount As Integer
                For i = 0 To ColWidth.Count - 1
                    FpAutoList.ActiveSheet.Columns(i).Width = CSng(ColWidth.Item(i + 1))
                    FpAutoList.Width += ColWidth.Item(i + 1)
                Next
                FpAutoList.ActiveSheet.RowHeader.Columns(0).Width = 25
                If tbl.Rows.Count > 10 Then rowcount = 9 Else rowcount = tbl.Rows.Count
                For i = 0 To rowcount - 1
                    FpAutoList.ActiveSheet.RowHeader.Cells(i, 0).Text = CStr(i + 1)
                Next
                ' Adds 27 on top of the column sum; for example, widths 80 and 200 give a grid 307
                ' wide.
                FpAutoList.Width += 27
                SpreadHeaderColor.TopColor = Color.LightBlue
                SpreadHeaderColor.BottomColor = Color.White
                FSpreadList.Height = FSpreadList.FpAutoList.Height
                FSpreadList.Width = FSpreadList.FpAutoList.Width

                FSpreadList.StartPosition = System.Windows.Forms.FormStartPosition.Manual
                FSpreadList.Top = FMDIForm.Location.Y + Activefrm.Location.Y + 84 + PosX
                FSpreadList.Left = FMDIForm.Location.X + 5 + Activefrm.Location.X + PosY
                ' The parent is taken from the freshly created MDIForm rather than from this form.
                FSpreadList.MdiParent = FMDIForm.MdiParent
                FSpreadList.BringToFront()
                FSpreadList.FpAutoList.ActiveSheet.RowCount = tbl.Rows.Count
                FSpreadList.Show()
                Util.AcSpCtrl.Focus()
            Else
                ' With no product rows, IsShowing and SpreadRowIndex are reset and this form is
                ' hidden.
                IsShowing = False
                SpreadRowIndex = 0
                Me.Hide()
                GC.Collect()
            End If
        Catch ex As Exception
            ' Unlike ShowSpreadList and ShowList, errors here are shown in a message box and not
            ' passed to the caller.
            DevExMessageBox.Show(FormatErrorMessage(ex, ErrorMsgFormat.Detailed), msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    ''' <summary>
    ''' Escape on the form hides it only when IsShowing is True; memory is collected either way.
    ''' </summary>
    Private Sub SpreadList_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        Try
            If e.KeyCode = Keys.Escape Then
                If IsShowing = True Then
                    Me.Hide()
                    IsShowing = False
                End If
                GC.Collect()
            End If
        Catch ex As Exception
            DevExMessageBox.Show(FormatErrorMessage(ex, ErrorMsgFormat.Detailed), msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub
    Private Sub SpreadList_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Deactivate
    End Sub

    Private Sub FpAutoList_CellClick(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.CellClickEventArgs) Handles FpAutoList.CellClick

    End Sub
    ''' <summary>
    ''' Reapplies the header style on each activation, with a Snow bottom colour and top-aligned
    ''' header text.
    ''' </summary>
    Private Sub SpreadList_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Try

            FpAutoList.ActiveSheet.ColumnHeader.Cells(0, 0, 0, FpAutoList.ActiveSheet.ColumnCount - 1).CellType = SpreadHeaderColor
            FpAutoList.ActiveSheet.RowHeader.Cells(0, 0, FpAutoList.ActiveSheet.RowCount - 1, 0).CellType = SpreadHeaderColor
            FpAutoList.ActiveSheet.SheetCornerStyle.CellType = SpreadHeaderColor
            SpreadHeaderColor.TopColor = Color.LightBlue
            SpreadHeaderColor.BottomColor = Color.Snow
            FpAutoList.ActiveSheet.RowHeader.Rows(0).ForeColor = Color.Black
            FpAutoList.ActiveSheet.ColumnHeader.Rows(0).VerticalAlignment = CellVerticalAlignment.Top
            FpAutoList.ActiveSheet.RowHeader.Rows(0).VerticalAlignment = CellVerticalAlignment.Top
            FpAutoList.Invalidate()
        Catch ex As Exception
            DevExMessageBox.Show(FormatErrorMessage(ex, ErrorMsgFormat.Detailed), msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    Private Sub FpAutoList_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles FpAutoList.DoubleClick

    End Sub
    Private Sub SpreadList_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        GC.Collect()
    End Sub
    ''' <summary>
    ''' Runs one search for the active cell of SpreadCtrl and shows the matches, or ends the search
    ''' when nothing matches. It sets the cursor movement, creates a new list form if none is
    ''' showing, works out SearchMode from a Tag, and calls Master's AutoList procedure with the
    ''' cell text. It then filters by ExtraParam and sizes, numbers and places the list, adding X to
    ''' Top and Y to Left. The connection opened here is closed in Finally.
    ''' </summary>
    Public Shared Sub AutoSuggestBox4Spread(ByVal SpreadCtrl As FarPoint.Win.Spread.FpSpread, ByVal X As Short, ByVal Y As Short, ByVal Master As AUTOLISTMASTER, ByVal RowIndex As Integer, Optional ByVal RowTag As Boolean = False, Optional ByVal Ev As MyEvent = Nothing, Optional ByVal ExtraParam As MyParameterCollection = Nothing, Optional ByVal Ev2 As MyEvent2 = Nothing, Optional ByVal AutoCorrect As Boolean = True, Optional ByVal style As ORIENTATION = ORIENTATION.HORIZONTAL, Optional ByVal AssignExtraInfo As MyParameterCollection = Nothing)
        Dim cn As IDbConnection
        Try
            Ctrl = 1
            ' The style decides which way the cursor moves in the calling spread.
            If style = ORIENTATION.VERTICAL Then
                SetCursorMovementForSpread(SpreadCtrl, ORIENTATION.VERTICAL)
            Else
                SetCursorMovementForSpread(SpreadCtrl, ORIENTATION.HORIZONTAL)
            End If

            ' Records the edited row; the pick and Escape handlers write back to this row.
            SpreadRowIndex = RowIndex

            ' A new list form is made only when none is showing, so repeated keystrokes reuse the
            ' open one.
            If IsShowing = False Then
                FSpreadList = New SpreadList
                FSpreadList.Ev = Ev
                FSpreadList.Ev2 = Ev2
                FSpreadList.M_Activectrl = SpreadCtrl
                FSpreadList.M_Ev = Ev
                FSpreadList.M_Ev2 = Ev2
                FSpreadList.M_ExtraParam = ExtraParam
                FSpreadList.M_Master = Master
                FSpreadList.M_RowIndex = RowIndex
                FSpreadList.M_X = X
                FSpreadList.M_Y = Y
                FSpreadList.M_RowTag = RowTag
                FSpreadList.M_AutoCorrect = AutoCorrect
                FSpreadList.M_AssignExtraInfo = AssignExtraInfo
            End If

            cn = GetConnection() : cn.Open()

            ' Loads this form's Searchmode=1 entry; its FieldId is the default search mode.
            Dim FreAutoList As New MasterAutolist("Formid = " & Master & " and  Searchmode=1", cn, Nothing, False)
            Dim ParamColl2 As MyParameterCollection
            Try

                ' A Tag of 0, an empty Tag or a non-numeric Tag (Val gives 0) means no search
                ' field was picked, so the default FieldId sets both SearchMode and SearchColumn.
                ' Otherwise the Tag, as written by FpAutoList_KeyDown's Ctrl+digit, is used as
                ' SearchMode. With RowTag, the Tag is read from a row, indexed by the active
                ' column index.
                If RowTag = True Then
                    If Val(SpreadCtrl.ActiveSheet.Rows(SpreadCtrl.ActiveSheet.ActiveColumnIndex).Tag) = 0 Then
                        SearchMode = FreAutoList.FieldId
                        SearchColumn = SearchMode
                    Else
                        SearchMode = CInt(Val(SpreadCtrl.ActiveSheet.Rows(SpreadCtrl.ActiveSheet.ActiveColumnIndex).Tag))
                    End If
                Else
                    If Val(SpreadCtrl.ActiveSheet.Columns(SpreadCtrl.ActiveSheet.ActiveColumnIndex).Tag) = 0 Then
                        SearchMode = FreAutoList.FieldId
                        SearchColumn = SearchMode
                    Else
                        SearchMode = CInt(Val(SpreadCtrl.ActiveSheet.Columns(SpreadCtrl.ActiveSheet.ActiveColumnIndex).Tag))
                    End If
                End If


                ParamColl2 = New MyParameterCollection

                SpreadRowIndex = RowIndex
                ' The trimmed cell text becomes a prefix pattern, with * as a wildcard: "ab*c" is
                ' sent as "ab%c%", and an empty cell as "%".
                Dim CriteriaValue As String = Trim(SpreadCtrl.ActiveSheet.Cells(SpreadRowIndex, SpreadCtrl.ActiveSheet.ActiveColumnIndex).Text)
                ParamColl2.Add(New MyParameter("@Criteria", Replace(CriteriaValue, "*", "%") & "%"))
                ParamColl2.Add(New MyParameter("@SearchMode", SearchMode))
            Catch ex As Exception
                DevExMessageBox.Show(FormatErrorMessage(ex, ErrorMsgFormat.Detailed), msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End Try


            ' Each AUTOLISTMASTER value maps to its own procedure, and every procedure gets the
            ' same @Criteria and @SearchMode. A value not listed leaves ds as Nothing, so the
            ' DataView line throws and the outer Catch shows the message.
            Dim ds As DataSet
            If Master = AUTOLISTMASTER.PRODUCT Then
                ds = GetDataSet4SP("AutoListProduct", ParamColl2, cn, Nothing)
            ElseIf Master = AUTOLISTMASTER.CUSTOMER Then
                ds = GetDataSet4SP("AutoListCustomer", ParamColl2, cn, Nothing)
            ElseIf Master = AUTOLISTMASTER.SUPPLIER Then
                ds = GetDataSet4SP("AutoListSupplier", ParamColl2, cn, Nothing)
            ElseIf Master = AUTOLISTMASTER.MANUFACTURER Then
                ds = GetDataSet4SP("AutoListManufacturer", ParamColl2, cn, Nothing)
            ElseIf Master = AUTOLISTMASTER.COMPANY Then
                ds = GetDataSet4SP("AutoListCompany", ParamColl2, cn, Nothing)
            ElseIf Master = AUTOLISTMASTER.AREA Then
                ds = GetDataSet4SP("AutoListArea", ParamColl2, cn, Nothing)
            ElseIf Master = AUTOLISTMASTER.BANK Then
                ds = GetDataSet4SP("AutoListBank", ParamColl2, cn, Nothing)
            ElseIf Master = AUTOLISTMASTER.LOCATION Then
                ds = GetDataSet4SP("AutoListLocation", ParamColl2, cn, Nothing)
            ElseIf Master = AUTOLISTMASTER.SALESMAN Then
                ds = GetDataSet4SP("AutoListSalesMan", ParamColl2, cn, Nothing)
            ElseIf Master = AUTOLISTMASTER.TAX Then
                ds = GetDataSet4SP("AutoListTax", ParamColl2, cn, Nothing)
            ElseIf Master = AUTOLISTMASTER.USER Then
                ds = GetDataSet4SP("AutoListUser", ParamColl2, cn, Nothing)
            ElseIf Master = AUTOLISTMASTER.MASTERFORM Then
                ds = GetDataSet4SP("AutoListMasterForm", ParamColl2, cn, Nothing)
            ElseIf Master = AUTOLISTMASTER.CITY Then
                ds = GetDataSet4SP("AutoListCity", ParamColl2, cn, Nothing)
            ElseIf Master = AUTOLISTMASTER.CREDITDEBITMASTER Then
                ds = GetDataSet4SP("AutoListCreditDebitMaster", ParamColl2, cn, Nothing)
            ElseIf Master = AUTOLISTMASTER.TRANSACTIONMASTER Then
                ds = GetDataSet4SP("AutoListTransactionMaster", ParamColl2, cn, Nothing)
            ElseIf Master = AUTOLISTMASTER.CARDTYPE Then
                ds = GetDataSet4SP("AutoListCardType", ParamColl2, cn, Nothing)
            ElseIf Master = AUTOLISTMASTER.DIVISION Then
                ds = GetDataSet4SP("AutoListDivision", ParamColl2, cn, Nothing)
            ElseIf Master = AUTOLISTMASTER.ROLE Then
                ds = GetDataSet4SP("AutoListRole", ParamColl2, cn, Nothing)
            ElseIf Master = AUTOLISTMASTER.RATEMASTER Then
                ds = GetDataSet4SP("AutoListRateMaster", ParamColl2, cn, Nothing)
            ElseIf Master = AUTOLISTMASTER.UNITDESC Then
                ds = GetDataSet4SP("AutoListUnitDesc", ParamColl2, cn, Nothing)
            ElseIf Master = AUTOLISTMASTER.RACK Then
                ds = GetDataSet4SP("AutoListRackMaster", ParamColl2, cn, Nothing)
            ElseIf Master = AUTOLISTMASTER.REPORTINPUTPARAMETER Then
                ds = GetDataSet4SP("AutoListReportInputParameter", ParamColl2, cn, Nothing)
            ElseIf Master = AUTOLISTMASTER.REPORTSETTING Then
                ds = GetDataSet4SP("AutoListReportsSetting", ParamColl2, cn, Nothing)
            ElseIf Master = AUTOLISTMASTER.CATEGORYMASTER Then
                ds = GetDataSet4SP("AutoListCategory", ParamColl2, cn, Nothing)
            ElseIf Master = AUTOLISTMASTER.SUBCATEGORY Then
                ds = GetDataSet4SP("AutoListSubCategory", ParamColl2, cn, Nothing)
            ElseIf Master = AUTOLISTMASTER.BRANDMASTER Then
                ds = GetDataSet4SP("AutoListBrand", ParamColl2, cn, Nothing)
            ElseIf Master = AUTOLISTMASTER.STORE Then
                ds = GetDataSet4SP("AutoListStore", ParamColl2, cn, Nothing)
            ElseIf Master = AUTOLISTMASTER.TRANSPORT Then
                ds = GetDataSet4SP("AutoListTransport", ParamColl2, cn, Nothing)
            ElseIf Master = AUTOLISTMASTER.CBANK Then
                ds = GetDataSet4SP("AutoListCBank", ParamColl2, cn, Nothing)
            ElseIf Master = AUTOLISTMASTER.BATCH Then
                ds = GetDataSet4SP("AutoListBatch", ParamColl2, cn, Nothing)
            ElseIf Master = AUTOLISTMASTER.EMAILBOOK Then
                ds = GetDataSet4SP("AutoListEmailBook", ParamColl2, cn, Nothing)
            End If

            Dim dvw As DataView = New DataView(ds.Tables(0))
            ' Each ExtraParam entry names a FieldId in its ParameterName; that field's
            ' FieldCaption becomes a bracketed column, and the value is inserted unquoted, with
            ' terms joined by "and". For example, FieldId 3 captioned Group with value 5 and
            ' FieldId 4 captioned Rack with value 'A1' give [Group]=5 and [Rack]='A1', so text
            ' values must carry their own quotes.
            If Not ExtraParam Is Nothing Then
                Dim ssql As String
                If Not ExtraParam Is Nothing Then
                    dvw = New DataView(ds.Tables(0))

                    If Not ExtraParam Is Nothing Then

                        For Each myparam As MyParameter In ExtraParam
                            FreAutoList = New Fennoren.DShopaid.Data4Sql.MasterAutolist("Formid = " & Master & " and  FieldId=" & myparam.ParameterName, cn, Nothing, False)

                            ' ssql starts as Nothing, which VB string comparison treats as equal
                            ' to "", so the first term goes in without "and".
                            If ssql = "" Then
                                ssql = "[" & FreAutoList.FieldCaption & "]=" & myparam.parameterValue & ""
                            Else
                                ssql = ssql & " and [" & FreAutoList.FieldCaption & "]=" & myparam.parameterValue & ""
                            End If
                        Next

                    End If

                    dvw.RowFilter = ssql
                End If
            End If

            If dvw.Count > 0 Then

                FSpreadList.FpAutoList.Visible = True
                FSpreadList.FpAutoList.DataSource = dvw

                FMDIForm = New MDIForm
                Util.AcSpCtrl = SpreadCtrl
                FSpreadList.FpAutoList.Width = 0
                ' The list height is fixed at 212, whatever the number of rows.
                FSpreadList.FpAutoList.Height = 212
                ParamColl2 = New MyParameterCollection
                ' AutolistWidth returns one row per list column, in column order, with the width
                ' in field 0 and a tag in field 1.
                ParamColl2.Add(New MyParameter("@FormID", Master))
                Dim ds2 As DataSet = GetDataSet4SP("AutolistWidth", ParamColl2, cn, Nothing)
                Dim dt As DataTable = ds2.Tables(0)
                Dim i, row, rowcount As Integer

                For i = 0 To dt.Rows.Count - 1
                    FSpreadList.FpAutoList.ActiveSheet.Columns(i).VerticalAlignment = CellVerticalAlignment.Center
                    FSpreadList.FpAutoList.ActiveSheet.Columns(i).Width = CSng(dt.Rows(i)(0))
                    FSpreadList.FpAutoList.ActiveSheet.Columns(i).Tag = dt.Rows(i)(1)
                    FSpreadList.FpAutoList.Width += dt.Rows(i)(0)
                    ' When the default search field was used, columns with a non-zero width are
                    ' counted, and once the count equals SearchColumn, SearchColumn becomes the
                    ' count minus one. For example, widths 80, 0, 120 with SearchColumn 2 give
                    ' counts 1, 1, 2, so at the third column SearchColumn becomes 1.
                    If RowTag = True Then
                        If Val(SpreadCtrl.ActiveSheet.Rows(SpreadCtrl.ActiveSheet.ActiveColumnIndex).Tag) = 0 Then
                            If FSpreadList.FpAutoList.ActiveSheet.Columns(i).Width <> 0 Then
                                row = row + 1
                            End If
                            If row = SearchColumn Then SearchColumn = row - 1
                        End If
                    Else
                        If Val(SpreadCtrl.ActiveSheet.Columns(SpreadCtrl.ActiveSheet.ActiveColumnIndex).Tag) = 0 Then
                            If FSpreadList.FpAutoList.ActiveSheet.Columns(i).Width <> 0 Then
                                row = row + 1
                            End If
                            If row = SearchColumn Then SearchColumn = row - 1
                        End If
                    End If
                Next
                ' Keeps SearchColumn inside the grid: 7 with five columns becomes 4.
                If SearchColumn >= FSpreadList.FpAutoList.ActiveSheet.ColumnCount Then
                    SearchColumn = FSpreadList.FpAutoList.ActiveSheet.ColumnCount - 1
                End If
                FSpreadList.FpAutoList.Width = FSpreadList.FpAutoList.Width + 2
                ' The global ShowSerialNumberInAutoList controls the numbered row header and the
                ' extra width it takes.
                If ShowSerialNumberInAutoList = True Then
                    FSpreadList.FpAutoList.ActiveSheet.RowHeader.Visible = True
                    FSpreadList.FpAutoList.ActiveSheet.RowHeader.Columns(0).Width = 25
                Else
                    FSpreadList.FpAutoList.ActiveSheet.RowHeader.Visible = False
                End If

                ' The column being searched is drawn in red.
                FSpreadList.FpAutoList.ActiveSheet.Columns(SearchColumn).ForeColor = Color.Red
                If ShowSerialNumberInAutoList = True Then
                    If dvw.Count > 10 Then
                        rowcount = 9
                    Else
                        rowcount = dvw.Count
                    End If
                    For i = 0 To rowcount - 1
                        FSpreadList.FpAutoList.ActiveSheet.RowHeader.Cells(i, 0).Text = CStr(i + 1)
                    Next
                End If

                If ShowSerialNumberInAutoList = True Then
                    ' Makes room for the 25-wide row header when numbers are shown.
                    FSpreadList.FpAutoList.Width = FSpreadList.FpAutoList.Width + 27
                End If
                FSpreadList.Height = FSpreadList.FpAutoList.Height + 1
                FSpreadList.Width = FSpreadList.FpAutoList.Width
                FSpreadList.StartPosition = System.Windows.Forms.FormStartPosition.Manual

                ' For example, a spread at (10, 50), the MDI form at 0, X 30 and Y 200 give Top
                ' 0+50+84+30 = 164 and Left 0+5+10+200 = 215.
                FSpreadList.Top = FMDIForm.Location.Y + SpreadCtrl.Location.Y + 84 + X
                FSpreadList.Left = FMDIForm.Location.X + 5 + SpreadCtrl.Location.X + Y

                ' The grid shows exactly the rows that passed the ExtraParam filter.
                FSpreadList.FpAutoList.ActiveSheet.RowCount = dvw.Count
                FSpreadList.FpAutoList.ActiveSheet.OperationMode = OperationMode.SingleSelect
                ' Selects row 0 across all columns, so the first match starts highlighted.
                FSpreadList.FpAutoList.ActiveSheet.AddSelection(0, 0, 1, CInt(FSpreadList.FpAutoList.ActiveSheet.ColumnCount))
                FSpreadList.Show()

                ' From here on, later calls reuse this form, and FpAutoList_KeyDown responds to
                ' picks.
                IsShowing = True
                Util.AcSpCtrl.ActiveSheet.SetActiveCell(Util.AcSpCtrl.ActiveSheet.ActiveRowIndex, Util.AcSpCtrl.ActiveSheet.ActiveColumnIndex)

                ' Looks up the search column by its caption to get its FieldName, which is shown
                ' as a hover note on the edited cell; single quotes in the caption are doubled so
                ' the SQL text stays valid.
                Dim AutoList As New Fennoren.DShopaid.Data4Sql.MasterAutolist("Formid = " & CStr(Master) & " and FieldCaption = '" & Replace(FSpreadList.FpAutoList.ActiveSheet.Columns(SearchColumn).Label, "'", "''") & "'", cn, Nothing, False)
                Util.AcSpCtrl.ActiveSheet.Cells(Util.AcSpCtrl.ActiveSheet.ActiveRowIndex, Util.AcSpCtrl.ActiveSheet.ActiveColumnIndex).Note = AutoList.FieldName
                Util.AcSpCtrl.ActiveSheet.Cells(Util.AcSpCtrl.ActiveSheet.ActiveRowIndex, Util.AcSpCtrl.ActiveSheet.ActiveColumnIndex).NoteIndicatorColor = Color.DarkGoldenrod
                Util.AcSpCtrl.ActiveSheet.Cells(Util.AcSpCtrl.ActiveSheet.ActiveRowIndex, Util.AcSpCtrl.ActiveSheet.ActiveColumnIndex).NoteStyle = NoteStyle.HoverShowing
                Util.AcSpCtrl.EditModeReplace = False  ' It is important ...
                ' Edit mode stays on and does not replace text, so the cell keeps its typed text
                ' while the list is up.
                Util.AcSpCtrl.EditModePermanent = True
                FSpreadList.Focus()

                SendKeys.Send("{UP}")
                ' Enter in the calling spread moves to the next column, with wrapping, both when
                ' the spread has focus and when a child editor has it.
                Dim imCurrent As New InputMap
                imCurrent = Util.AcSpCtrl.GetInputMap(InputMapMode.WhenFocused)
                imCurrent.Put(New Keystroke(Keys.Enter, Keys.None), SpreadActions.MoveToNextColumnWrap)

                imCurrent = Util.AcSpCtrl.GetInputMap(InputMapMode.WhenAncestorOfFocused)
                imCurrent.Put(New Keystroke(Keys.Enter, Keys.None), SpreadActions.MoveToNextColumnWrap)

            Else
                ' No row matched the search.
                If Util.AcSpCtrl Is Nothing Then Exit Sub
                ' When the cell still has text and the list is already up, AutoCorrect drops the
                ' last character and searches again, recursing until something matches or the cell
                ' is empty; for example, "parax" is retried as "para". Without AutoCorrect, the
                ' list is closed and the cell is refocused with its text kept.
                If Util.AcSpCtrl.ActiveSheet.Cells(RowIndex, Util.AcSpCtrl.ActiveSheet.ActiveColumnIndex).Text <> "" And IsShowing = True Then
                    If AutoCorrect = True Then
                        Util.AcSpCtrl.ActiveSheet.Cells(RowIndex, Util.AcSpCtrl.ActiveSheet.ActiveColumnIndex).Text = Mid(Util.AcSpCtrl.ActiveSheet.Cells(RowIndex, Util.AcSpCtrl.ActiveSheet.ActiveColumnIndex).Text, 1, Len(Util.AcSpCtrl.ActiveSheet.Cells(RowIndex, Util.AcSpCtrl.ActiveSheet.ActiveColumnIndex).Text) - 1)
                        ' The retry passes Nothing for Ev2 and leaves style and AssignExtraInfo at
                        ' their defaults.
                        AutoSuggestBox4Spread(SpreadCtrl, X, Y, Master, RowIndex, RowTag, Ev, ExtraParam, Nothing, AutoCorrect)
                    Else
                        If FSpreadList.Visible = True Then FSpreadList.Close()
                        IsShowing = False
                        Util.AcSpCtrl.ActiveSheet.SetActiveCell(RowIndex, Util.AcSpCtrl.ActiveSheet.ActiveColumnIndex)
                        Util.AcSpCtrl.Focus()
                    End If
                    Exit Sub
                ElseIf AutoCorrect = False Then
                    If FSpreadList.Visible = True Then FSpreadList.Close()
                    IsShowing = False
                    Util.AcSpCtrl.ActiveSheet.SetActiveCell(RowIndex, Util.AcSpCtrl.ActiveSheet.ActiveColumnIndex)
                    Util.AcSpCtrl.Focus()
                    Exit Sub
                End If

                ' Otherwise the search ends: edit mode goes back to replacing, and the note names
                ' the search field, by SearchName when a column was picked by caption, or else by
                ' SearchMode.
                IsShowing = False
                Util.AcSpCtrl = SpreadCtrl
                Util.AcSpCtrl.EditModePermanent = False
                Util.AcSpCtrl.EditModeReplace = True

                If SearchName = Nothing Then
                    FreAutoList = New Fennoren.DShopaid.Data4Sql.MasterAutolist("Formid = " & CStr(Master) & " and Fieldid = " & CStr(SearchMode), cn, Nothing, False)
                Else
                    FreAutoList = New Fennoren.DShopaid.Data4Sql.MasterAutolist("Formid = " & CStr(Master) & " and Fieldcaption = '" & Replace(SearchName, "'", "''") & "'", cn, Nothing, False)

                End If

                Util.AcSpCtrl.ActiveSheet.Cells(Util.AcSpCtrl.ActiveSheet.ActiveRowIndex, Util.AcSpCtrl.ActiveSheet.ActiveColumnIndex).Note = FreAutoList.FieldName
                Util.AcSpCtrl.ActiveSheet.Cells(Util.AcSpCtrl.ActiveSheet.ActiveRowIndex, Util.AcSpCtrl.ActiveSheet.ActiveColumnIndex).NoteIndicatorColor = Color.DarkGoldenrod
                Util.AcSpCtrl.ActiveSheet.Cells(Util.AcSpCtrl.ActiveSheet.ActiveRowIndex, Util.AcSpCtrl.ActiveSheet.ActiveColumnIndex).NoteStyle = NoteStyle.HoverShowing
                ' The edited cell's Tag is cleared because no row was picked.
                Util.AcSpCtrl.ActiveSheet.Cells(RowIndex, Util.AcSpCtrl.ActiveSheet.ActiveColumnIndex).Tag = ""
                If FSpreadList.Visible = True Then FSpreadList.Close()

            End If
        Catch ex As Exception
            DevExMessageBox.Show(FormatErrorMessage(ex, ErrorMsgFormat.Detailed), msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Finally
            ' The connection is closed whether the search succeeded or failed.
            If cn.State = ConnectionState.Open Then cn.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Enter writes the 1-based active row to ACtr.Tag and to its parent's Tag (for example, the
    ''' third row gives 3), then hides the list.
    ''' </summary>
    Public Sub FpAutoList_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles FpAutoList.KeyPress
        Try
            If Asc(e.KeyChar) = Keys.Enter Then
                ACtr.Tag = FpAutoList.ActiveSheet.ActiveRowIndex + 1
                ACtr.Parent.Tag = ACtr.Tag
                Me.Hide()
            End If
        Catch ex As Exception
            DevExMessageBox.Show(ex.Message, "FpAutoList_KeyPress", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try

    End Sub
    ''' <summary>
    ''' A double-click picks the active row in the same way as Enter in FpAutoList_KeyPress.
    ''' </summary>
    Public Sub FpAutoList_CellDoubleClick(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.CellClickEventArgs) Handles FpAutoList.CellDoubleClick
        Try

            ACtr.Tag = FpAutoList.ActiveSheet.ActiveRowIndex + 1
            ACtr.Parent.Tag = ACtr.Tag
            Me.Hide()
        Catch ex As Exception
            DevExMessageBox.Show(FormatErrorMessage(ex, ErrorMsgFormat.Detailed), msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub
    ''' <summary>
    ''' Escape cancels. For a text editor (Ctrl 0), empty text clears its Tag; for a spread, the
    ''' edited cell loses its text and Tag and gets focus back. In both cases IsShowing becomes
    ''' False and the list hides.
    ''' </summary>
    Public Sub FpAutoList_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles FpAutoList.KeyUp
        Try
            If e.KeyCode = Keys.Escape Then
                If Ctrl = 0 Then
                    If Util.ACctrl.Text = "" Then
                        Util.ACctrl.Tag = ""
                    End If
                Else
                    Util.AcSpCtrl.EditModePermanent = False
                    Util.AcSpCtrl.ActiveSheet.Cells(SpreadRowIndex, Util.AcSpCtrl.ActiveSheet.ActiveColumnIndex).Text = ""
                    Util.AcSpCtrl.ActiveSheet.Cells(SpreadRowIndex, Util.AcSpCtrl.ActiveSheet.ActiveColumnIndex).Tag = ""
                    Util.AcSpCtrl.ActiveSheet.SetActiveCell(SpreadRowIndex, Util.AcSpCtrl.ActiveSheet.ActiveColumnIndex)
                    Util.AcSpCtrl.Focus()
                    SetFocusIndicator(Util.AcSpCtrl)
                End If
                IsShowing = False
                Me.Hide()
                GC.Collect()
                Util.AcSpCtrl.ActiveSheet.Cells(SpreadRowIndex, Util.AcSpCtrl.ActiveSheet.ActiveColumnIndex).NoteStyle = NoteStyle.Default
                Exit Sub
            End If
            Dim rowcount As Integer
            ' Rows from the first visible row down to the end of the sheet.
            rowcount = FpAutoList.ActiveSheet.RowCount - FpAutoList.GetViewportTopRow(0)
            If e.KeyValue >= 49 And e.KeyValue <= 57 And e.KeyValue >= 97 And e.KeyValue <= 105 Then
                Dim row As Integer
                Dim RowId As Integer
                If e.KeyValue >= 49 And e.KeyValue <= 57 Then
                    RowId = 48
                Else
                    RowId = 96
                End If
                row = e.KeyValue - RowId
                ACtr.Tag = row
                ACtr.Parent.Tag = ACtr.Tag
                If e.KeyCode > 96 Then
                    SearchColumn = e.KeyCode - 97
                Else
                    SearchColumn = e.KeyCode - 49
                End If
                SearchName = FpAutoList.ActiveSheet.Columns(SearchColumn).Label
                If Ctrl = 1 Then
                    Util.AcSpCtrl.ActiveSheet.Columns(Util.AcSpCtrl.ActiveSheet.ActiveColumnIndex).Tag = SearchMode + 1
                End If
                FpAutoList.ActiveSheet.Columns(row).ForeColor = Color.Red
                SearchModeChanged = True
                Util.AcSpCtrl.ActiveSheet.Cells(SpreadRowIndex, Util.AcSpCtrl.ActiveSheet.ActiveColumnIndex).Text = ""
                Util.AcSpCtrl.ActiveSheet.Cells(SpreadRowIndex, Util.AcSpCtrl.ActiveSheet.ActiveColumnIndex).Text = ""
                IsShowing = False
                SpreadRowIndex = 0
                If Ctrl = 1 Then
                    Util.AcSpCtrl.ActiveSheet.Cells(SpreadRowIndex, Util.AcSpCtrl.ActiveSheet.ActiveColumnIndex).NoteStyle = NoteStyle.Default
                End If

                Me.Hide()
                GC.Collect()
                Exit Sub
            End If
            ' Renumbers the visible rows after scrolling. For example, 30 rows with top row 12
            ' give 18, capped to 9, so rows 12-20 are labelled 1-9; exactly 10 remaining rows keep
            ' all ten numbers.
            If ShowSerialNumberInAutoList = True Then
                If rowcount > 10 Then
                    rowcount = 9
                End If
                For i As Integer = 0 To rowcount - 1
                    FpAutoList.ActiveSheet.RowHeader.Cells(FpAutoList.GetViewportTopRow(0) + i, 0).Text = CStr(i + 1)
                Next

            End If
        Catch ex As Exception
            DevExMessageBox.Show(FormatErrorMessage(ex, ErrorMsgFormat.Detailed), msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub
    ''' <summary>
    ''' Handles picks while the list is showing: NumPad1-NumPad9 choose a numbered row when serial
    ''' numbers are shown, and Ctrl with 1-9 on either the number row or the keypad chooses the
    ''' search column. Other keys only refresh the numbering.
    ''' </summary>
    Public Sub FpAutoList_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles FpAutoList.KeyDown
        Try
            Dim row As Integer

            If Not IsShowing Then Return
            If ShowSerialNumberInAutoList = True Then
                ' Keys values 97-105 are NumPad1-NumPad9, so NumPad n selects the row n-1 below
                ' the viewport top; for example, with top row 12, NumPad3 picks row 14.
                If e.KeyCode > 96 And e.KeyCode <= 105 And Not e.Control Then
                    If FpAutoList.ActiveSheet.RowCount > 0 Then
                        FpAutoList.ActiveSheet.ActiveRowIndex = FpAutoList.GetViewportTopRow(0) + e.KeyCode - 97
                        ' If n-1 is beyond the last row index, the list goes back to its first
                        ' cell and keeps focus.
                        If (e.KeyCode - 97) > FpAutoList.ActiveSheet.RowCount - 1 Then
                            FpAutoList.ActiveSheet.SetActiveCell(0, 0)
                            FpAutoList.Focus()
                            Return
                        Else
                            ' Column 1 becomes the cell text and column 0 becomes its Tag. Commas
                            ' are stripped from column 1 so the split falls on the added comma:
                            ' "Para, 500" and "P12" become "Para 500,P12", giving text "Para 500"
                            ' and Tag "P12".
                            Dim tagValue
                            tagValue = Replace(FpAutoList.Sheets(0).Cells(FpAutoList.ActiveSheet.ActiveRowIndex, 1).Text, ",", "")
                            tagValue = tagValue & "," & FpAutoList.Sheets(0).Cells(FpAutoList.ActiveSheet.ActiveRowIndex, 0).Text
                            tagValue = Split(tagValue, ",")
                            Util.AcSpCtrl.ActiveSheet.Cells(SpreadRowIndex, Util.AcSpCtrl.ActiveSheet.ActiveColumnIndex).Tag = tagValue(1)
                            ' HideSpreadList is raised only while the cell is written and focused,
                            ' and is lowered right after.
                            HideSpreadList = True
                            Util.AcSpCtrl.ActiveSheet.Cells(SpreadRowIndex, Util.AcSpCtrl.ActiveSheet.ActiveColumnIndex).Text = ""
                            Util.AcSpCtrl.ActiveSheet.Cells(SpreadRowIndex, Util.AcSpCtrl.ActiveSheet.ActiveColumnIndex).Text = tagValue(0)
                            Util.AcSpCtrl.EditModePermanent = False
                            Util.AcSpCtrl.ActiveSheet.SetActiveCell(SpreadRowIndex, Util.AcSpCtrl.ActiveSheet.ActiveColumnIndex)
                            Util.AcSpCtrl.ActiveSheet.Cells(SpreadRowIndex, Util.AcSpCtrl.ActiveSheet.ActiveColumnIndex).NoteStyle = NoteStyle.Default
                            Util.AcSpCtrl.Focus()
                            HideSpreadList = False
                            IsShowing = False
                            SpreadRowIndex = 0
                            ' After disposal, Ev and then Ev2 are raised with Enter arguments, so
                            ' the caller handles the pick as though Enter had been pressed in the
                            ' cell.
                            Me.Dispose()
                            If Not Ev Is Nothing Then
                                Ev.Invoke(sender, New System.Windows.Forms.KeyPressEventArgs(ControlChars.Cr))
                            End If
                            If Not Ev2 Is Nothing Then
                                Ev2.Invoke(sender, New System.Windows.Forms.KeyEventArgs(Keys.Enter))
                            End If
                            Me.Hide()
                            Exit Sub
                        End If

                    End If
                End If
            End If

            ' And binds tighter than Or, so this means Ctrl with NumPad1-9, or Ctrl with D1-D9
            ' (values 49-57).
            If e.KeyCode > 96 And e.KeyCode <= 105 And e.Control Or e.KeyCode > 48 And e.KeyCode <= 57 And e.Control Then
                With FpAutoList.ActiveSheet
                    ' Finds the nth visible column for digit n: widths 80, 0, 120 with Ctrl+2
                    ' count 1, 1, 2, so row becomes 2; Ctrl+1 stops at column 0.
                    For i As Integer = 0 To .ColumnCount - 1
                        If .Columns(i).Width <> 0 Then
                            row = row + 1
                        End If
                        If e.KeyCode > 96 Then
                            If e.KeyCode - 96 = row Then
                                row = i
                                Exit For
                            End If
                        Else
                            If e.KeyCode - 48 = row Then
                                row = i
                                Exit For
                            End If
                        End If
                    Next
                End With
                With Me
                    ' row now holds a column index. It is stored on ACtr and, plus one, as the
                    ' caller column's Tag, which AutoSuggestBox4Spread reads as SearchMode on the
                    ' next search.
                    ACtr.Tag = row
                    ACtr.Parent.Tag = ACtr.Tag
                    ' SearchColumn and SearchName use the digit minus one as a plain position,
                    ' counting hidden columns too; for example, Ctrl+2 gives 1.
                    If e.KeyCode > 96 Then
                        SearchColumn = e.KeyCode - 97
                    Else
                        SearchColumn = e.KeyCode - 49
                    End If
                    SearchName = FpAutoList.ActiveSheet.Columns(SearchColumn).Label
                    If Ctrl = 1 Then
                        Util.AcSpCtrl.ActiveSheet.Columns(Util.AcSpCtrl.ActiveSheet.ActiveColumnIndex).Tag = row + 1
                    End If
                    FpAutoList.ActiveSheet.Columns(row).ForeColor = Color.Red
                    SearchModeChanged = True
                    ' The cell text is emptied, and the list closes with IsShowing False and
                    ' SpreadRowIndex back at 0.
                    Util.AcSpCtrl.ActiveSheet.Cells(SpreadRowIndex, Util.AcSpCtrl.ActiveSheet.ActiveColumnIndex).Text = ""
                    Util.AcSpCtrl.ActiveSheet.Cells(SpreadRowIndex, Util.AcSpCtrl.ActiveSheet.ActiveColumnIndex).Text = ""
                    IsShowing = False
                    SpreadRowIndex = 0
                    If Ctrl = 1 Then
                        Util.AcSpCtrl.ActiveSheet.Cells(SpreadRowIndex, Util.AcSpCtrl.ActiveSheet.ActiveColumnIndex).NoteStyle = NoteStyle.Default
                    End If
                    .Hide()
                    GC.Collect()
                    Exit Sub
                End With
            ElseIf e.KeyCode = Keys.Escape Then
                ' Escape here only resets the note style; FpAutoList_KeyUp closes the list.
                Util.AcSpCtrl.ActiveSheet.Cells(SpreadRowIndex, Util.AcSpCtrl.ActiveSheet.ActiveColumnIndex).NoteStyle = NoteStyle.Default
            End If
            ' Renumbers the visible rows as in FpAutoList_KeyUp, so numbering follows arrow-key
            ' scrolling.
            If ShowSerialNumberInAutoList = True Then
                Dim rowcount As Integer
                rowcount = FpAutoList.ActiveSheet.RowCount - FpAutoList.GetViewportTopRow(0)
                If rowcount > 10 Then
                    rowcount = 9
                End If
                For i As Integer = 0 To rowcount - 1
                    FpAutoList.ActiveSheet.RowHeader.Cells(FpAutoList.GetViewportTopRow(0) + i, 0).Text = CStr(i + 1)
                Next
            End If
        Catch ex As Exception
            DevExMessageBox.Show(FormatErrorMessage(ex, ErrorMsgFormat.Detailed), msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

End Class
