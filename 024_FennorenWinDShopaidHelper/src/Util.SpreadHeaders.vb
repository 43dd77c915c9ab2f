' Stores and reads back spread-grid column layouts and header lookups, updates purchase-return
' counts in the database, and routes keystrokes for an auto-list popup. SetReportSpreadSettings
' turns the active sheet's columns into pipe-delimited strings and saves them as a
' ReportDisplaySetting record, and can clear the default flag on sibling records. The LoadHeader
' routines fill a Hashtable that maps header text to a column or row index, and GetHeaderIndex and
' GetHeaderRowIndex read it back, so a Load call must run first and again after columns change.
' HandleList reads and writes shared state (IsShowing, AcSpCtrl, SpreadRowIndex, Ctrl, ACctrl and
' the MyForms forms) to pass keys between the editing control, FSpreadList and FColPopUp.
Option Explicit On 
Imports Fennoren.DShopaid
Imports Fennoren.DShopaid.Data4Sql
Imports MSXML2
Imports FarPoint.Win.Spread.CellTypes
Imports Fennoren.Win.DShopaid.Maintainence
Imports System.Net.Sockets
Imports Fennoren.Win.DShopaid.SpreadDataField
Imports Fennoren.Win.DShopaid.Billcopies
Imports Fennoren.Win.DShopaid.PrintSettings
Imports Fennoren.Win.DShopaid.InwardCopies
Imports DevExpress.XtraEditors
Imports FarPoint.Win.Spread
Imports System.Windows.Forms
Imports System.Data.OleDb
Imports FarPoint.Win.Spread.CellType
Imports Fennoren.Win.DShopaid.ReportDesigner
Imports DevExpress.XtraBars
Partial Public Class Util
#Region "MyRegion"
 ''' <summary>
 ''' Builds four parallel strings, one entry per kept column, and saves them against the report id,
 ''' mode, display name and spread name. Example: columns A, B and C with widths 80, 100 and 60, and
 ''' B hidden, give "A|B|C", "80|100|60" and visible "1|0|1". Any exception is rethrown to the
 ''' caller.
 ''' </summary>
 Public Shared Function SetReportSpreadSettings(ByVal reportid As Int32, _
 ByVal reportmode As String, ByVal Name As String, _
 ByVal isdefaultseting As Boolean, ByVal OrgHashTableName As Hashtable, ByVal SpreadControl As FpSpread, _
 ByVal con As IDbConnection, Optional ByVal Skipcolumns As Hashtable = Nothing) As Boolean
        Try
            Dim ColIndex As String = ""
            Dim ColWidth As String = ""
            Dim where As String
            Dim i As Int32
            Dim locked, visible As String
            locked = ""
            visible = ""
            With SpreadControl.ActiveSheet
                ' Skipcolumns is keyed by column label. A skipped column is left out of all four
                ' strings, so entry n in each string still describes the same column.
                If Not Skipcolumns Is Nothing Then
                    For i = 0 To .ColumnCount - 1
                        If Not Skipcolumns.Contains(.Columns(i).Label) Then
                            ColIndex &= .Columns(i).Label & "|"
                            ColWidth &= CStr(.Columns(i).Width) & "|"
                            locked = CStr(locked & IIf(CBool(.Columns(i).Locked), "1", "0") + "|")
                            visible = CStr(visible & IIf(CBool(.Columns(i).Visible), "1", "0") + "|")
                        End If
                    Next
                Else
                    For i = 0 To .ColumnCount - 1
                        ColIndex &= .Columns(i).Label & "|"
                        ColWidth &= CStr(.Columns(i).Width) & "|"
                        locked = CStr(locked & IIf(CBool(.Columns(i).Locked), "1", "0") + "|")
                        visible = CStr(visible & IIf(CBool(.Columns(i).Visible), "1", "0") + "|")
                    Next
                End If
            End With
            ' Drops the trailing "|". With zero columns, or all of them skipped, Mid gets a length
            ' of -1 and raises an ArgumentException, which the outer Catch passes on.
            ColIndex = Mid(ColIndex, 1, Len(ColIndex) - 1)
            ColWidth = Mid(ColWidth, 1, Len(ColWidth) - 1)
            locked = Mid(locked, 1, Len(locked) - 1)
            visible = Mid(visible, 1, Len(visible) - 1)
            ' Single quotes are doubled in reportmode and Name. The report id and the spread's
            ' Name are inserted as they are.
            where = "Reportid = " & reportid & " and reportmode = '" & Replace(reportmode, "'", "''") & "' and DisplayName='" & Replace(Name, "'", "''") & "' and spreadName='" & SpreadControl.Name & "'"
            Dim rpdisp As ReportDisplaySetting
            ' Loads the record that matches the filter. If that raises
            ' ReportDisplaySettingException, a new setting is built and given the display and
            ' spread names, and the remaining key fields are filled in below.
            Try
                rpdisp = New ReportDisplaySetting(where, con, Nothing, False)
            Catch ex As ReportDisplaySettingException
                rpdisp = New ReportDisplaySetting(con, Nothing)
                With rpdisp
                    .DisplayName = Name
                    .SpreadName = SpreadControl.Name
                End With
            End Try
            With rpdisp
                .ColumnIndexes = ColIndex
                .ColumnWidth = ColWidth
                .LockedColumn = locked
                .VisibleColumn = visible
                .SetasDefault = isdefaultseting
                .ReportMode = reportmode
                .Reportid = reportid
                ' Saves the sheet's frozen column count, not a column index.
                .FreezeColumnIndex = SpreadControl.ActiveSheet.FrozenColumnCount
                .Update()
            End With
            ' When this layout is saved as the default, every other display name for the same
            ' report, mode and spread gets setasdefault=0, so only this record stays flagged among
            ' them.
            If isdefaultseting Then
                where = "Reportid = " & reportid & " and reportmode = '" & Replace(reportmode, "'", "''") & "' and DisplayName<>'" & Replace(Name, "'", "''") & "' and spreadName='" & SpreadControl.Name & "'"
                Update("Reportdisplaysettings", "setasdefault=0", con, Nothing, where, Nothing)
            End If
            Return True
        Catch ert As Exception
            Throw ert
        End Try
    End Function
    ''' <summary>
    ''' Clears the table, then maps each upper-cased column label to its column index. A repeated
    ''' label, including one that differs only in case, makes Hashtable.Add throw. The message is
    ''' shown and the table keeps only the entries added before the duplicate.
    ''' </summary>
    Public Shared Sub LoadHeaderDetailsinHashTable(ByRef HashTableName As Hashtable, ByRef SpreadName As FpSpread)
        Try

            Dim i As Integer
            Dim Key As String
            HashTableName.Clear()
            With SpreadName.ActiveSheet
                For i = 0 To .Columns.Count - 1
                    Key = UCase(.Columns(i).Label)
                    HashTableName.Add(Key, i) 'Note down the column indexes for subsequent use.
                Next i
            End With
        Catch ex As Exception
            ' UI helpers here show the error in a message box and do not throw, unlike the
            ' database routines below, which rethrow.
            DevExpress.XtraEditors.XtraMessageBox.Show(FormatErrorMessage(ex, ErrorMsgFormat.Detailed), MsgHeader, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub
    ''' <summary>
    ''' Keys come from each column's Tag, and the label is used when the Tag text is empty. Example:
    ''' Tag "qty" and label "Quantity" give key "QTY"; Tag "" and label "Rate" give "RATE". A column
    ''' whose Tag is Nothing fails on ToString, and the table stops at that column.
    ''' </summary>
    Public Shared Sub LoadHeaderTagDetailsinHashTable(ByRef HashTableName As Hashtable, ByRef SpreadName As FpSpread)
        Try

            Dim i As Integer
            Dim Key As String
            HashTableName.Clear()
            With SpreadName.ActiveSheet
                For i = 0 To .Columns.Count - 1
                    Key = UCase(.Columns(i).Tag.ToString)
                    If Key = "" Then Key = UCase(.Columns(i).Label)
                    HashTableName.Add(Key, i) 'Note down the column indexes for subsequent use.
                Next i
            End With
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show(FormatErrorMessage(ex, ErrorMsgFormat.Detailed), MsgHeader, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub
    ''' <summary>
    ''' Maps the text in column 0 of each row to that row's index. The text is not upper-cased, so
    ''' GetHeaderRowIndex must match it exactly. Two rows with the same first-cell text, including
    ''' two blanks, make Add throw partway through.
    ''' </summary>
    Public Shared Sub LoadHeaderRowsinHashTable(ByRef HashTableName As Hashtable, ByRef SpreadName As FpSpread)
        Try

            Dim i As Integer
            Dim Key As String
            HashTableName.Clear()
            With SpreadName.ActiveSheet
                For i = 0 To .Rows.Count - 1
                    Key = .Cells(i, 0).Text
                    HashTableName.Add(Key, i) 'Note down the row indexes for subsequent use.
                Next i
            End With
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show(FormatErrorMessage(ex, ErrorMsgFormat.Detailed), MsgHeader, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub
    ''' <summary>
    ''' Recounts the supplier's PurchaseTrans rows that have an empty or null ReferenceNumber,
    ''' SeriesTransid 4, TransactionValidity 0 and StockAdjust 1. It stores that count in the
    ''' SupplierTrans row for the current month.
    ''' </summary>
    Public Shared Sub UpdateUnAdjustedRetrun(ByVal Scode As String, ByVal TempCon As IDbConnection, Optional ByVal TempTrans As IDbTransaction = Nothing)
        Dim temp As IDbCommand
        Dim sqlquery As String
        Try
            temp = GetCommand()
            sqlquery = "update SupplierTrans  set UnAdjustedReturnCount=(Select count(grnNumber) from PurchaseTrans "
            sqlquery &= " where SupplierCode='" & Replace(Scode, "'", "''") & "' and isnull(ReferenceNumber,'')='' and SeriesTransid=4 and TransactionValidity=0 and StockAdjust=1)"
            ' MonthofStatistics is compared as text. Format builds it as the current month and
            ' two-digit year with the day fixed at 01.
            sqlquery &= " where SupplierCode='" & Replace(Scode, "'", "''") & "' and MonthofStatistics='" & Format(GetDate(Nothing, Nothing, ""), "MM/01/yy") & "'"
            With temp
                .Connection = TempCon
                ' The command joins the caller's transaction only when one is passed, so the
                ' update commits or rolls back with the caller's other work.
                If Not TempTrans Is Nothing Then .Transaction = TempTrans
                .CommandType = CommandType.Text
                .CommandText = sqlquery
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
            Throw (ex)
        End Try
    End Sub
    ''' <summary>
    ''' Releases purchase rows that point at RefNo and have StockAdjust 0, no adjusted amount and
    ''' SeriesTransId 4. It clears their reference fields and sets StockAdjust back to 1. Those rows
    ''' then match the count filter in UpdateUnAdjustedRetrun, so calling that afterwards brings the
    ''' supplier's count up to date.
    ''' </summary>
    Public Shared Sub CancelUnAdjustedRetrun(ByVal RefNo As String, ByVal TempCon As IDbConnection, Optional ByVal TempTrans As IDbTransaction = Nothing)
        Dim temp As IDbCommand
        Dim sqlquery As String
        Try
            temp = GetCommand()

            sqlquery = "Update PurchaseTrans set ReferenceNumber=Null,ReferenceDate=Null,StockAdjust=1,ReferenceType=Null "
            sqlquery &= "  where  ReferenceNumber= '" & Replace(RefNo, "'", "''") & "' and TransactionValidity=0 "
            sqlquery &= " and StockAdjust=0 and isnull(adjustedAmount,0)=0  and SeriesTransId=4"

            With temp
                .Connection = TempCon
                If Not TempTrans Is Nothing Then .Transaction = TempTrans
                .CommandType = CommandType.Text
                .CommandText = sqlquery
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
            Throw (ex)
        End Try
    End Sub
    ''' <summary>
    ''' Upper-cases the name to match keys from LoadHeaderDetailsinHashTable and
    ''' LoadHeaderTagDetailsinHashTable. An unknown name makes Item return Nothing, and CInt turns
    ''' that into 0, so a missing header silently maps to column 0.
    ''' </summary>
    Public Shared Function GetHeaderIndex(ByVal ColumnName As String, ByVal HashTableName As Hashtable) As Int32
        '*Declare Local Varaibles
        Dim intKeyvalue As Int32

        intKeyvalue = CInt(HashTableName.Item(UCase(ColumnName)))
        Return intKeyvalue
    End Function
    ''' <summary>
    ''' Unlike the column lookup, the row name is used as given. A name that is not found also gives
    ''' 0.
    ''' </summary>
    Public Shared Function GetHeaderRowIndex(ByVal RowName As String, ByVal HashTableName As Hashtable) As Int32
        '*Declare Local Varaibles
        Dim intKeyvalue As Int32

        intKeyvalue = CInt(HashTableName.Item((RowName)))
        Return intKeyvalue
    End Function
    ''' <summary>
    ''' ACtr points at the spread when one is passed and otherwise at the text editor. Later code
    ''' uses it to position the column popup.
    ''' </summary>
    Public Shared Sub HandleList(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs, Optional ByVal SpreadControl As Boolean = False, Optional ByVal Master As AUTOLISTMASTER = 0, Optional ByVal ActiveSpr As FpSpread = Nothing, Optional ByVal ActiveText As DevExpress.XtraEditors.TextEdit = Nothing, Optional ByVal ActiveFrm As Form = Nothing, Optional ByVal X1 As Int16 = 0, Optional ByVal Y1 As Int16 = 0, Optional ByVal ActiveFormId As Int32 = 0)
        Try
            If Not ActiveSpr Is Nothing Then
                ACtr = CType(ActiveSpr, Control)
            Else
                ACtr = CType(ActiveText, Control)
            End If
            'Transfer the pressed key into FSpreadlist form if the autolist form is active and the key pressed is either up or down key.

            If e.KeyCode = Keys.Escape Then
                ' When the list is open, Escape ends edit mode, moves back to SpreadRowIndex in
                ' the current column, and clears that cell's text and tag before focus returns to
                ' the spread. The list is then hidden and the routine ends, whether or not the
                ' list was open.
                If IsShowing Then
                    AcSpCtrl.EditModePermanent = False
                    AcSpCtrl.ActiveSheet.SetActiveCell(SpreadRowIndex, AcSpCtrl.ActiveSheet.ActiveColumnIndex)
                    AcSpCtrl.ActiveSheet.Cells(SpreadRowIndex, AcSpCtrl.ActiveSheet.ActiveColumnIndex).Text = ""
                    AcSpCtrl.ActiveSheet.Cells(SpreadRowIndex, AcSpCtrl.ActiveSheet.ActiveColumnIndex).Tag = ""
                    AcSpCtrl.Focus()
                    SetFocusIndicator(CType(AcSpCtrl, FpSpread))
                End If
                IsShowing = False
                If Not (MyForms.FSpreadList Is Nothing) Then MyForms.FSpreadList.Visible = False
                Exit Sub
            End If
            ' With the list open, Enter goes to the list to pick an entry. Otherwise an emptied
            ' control clears its Tag: the text editor when Ctrl is 0, or the spread cell. The
            ' routine exits when that control is Nothing.
            If e.KeyCode = Keys.Enter Then
                If IsShowing Then
                    MyForms.FSpreadList.FpAutoList_KeyDown(sender, e)
                Else
                    If Ctrl = 0 Then
                        If Not ACctrl Is Nothing Then
                            If ACctrl.Text = "" Then ACctrl.Tag = ""
                        Else
                            Exit Sub
                        End If
                    Else
                        If Not AcSpCtrl Is Nothing Then
                            ' A SpreadRowIndex left past the last row is reset to 0 before the
                            ' cell is read.
                            If SpreadRowIndex > AcSpCtrl.ActiveSheet.RowCount - 1 Then
                                SpreadRowIndex = 0
                            End If
                            If AcSpCtrl.ActiveSheet.Cells(SpreadRowIndex, AcSpCtrl.ActiveSheet.ActiveColumnIndex).Text = "" Then AcSpCtrl.ActiveSheet.Cells(SpreadRowIndex, AcSpCtrl.ActiveSheet.ActiveColumnIndex).Tag = ""
                        Else
                            Exit Sub
                        End If
                    End If
                End If
            End If
            If e.KeyCode = Keys.Escape Then
                If IsShowing Then
                    MyForms.FSpreadList.Hide()
                    IsShowing = False
                End If
            End If
            ' Spread edit mode is switched off so the arrow and page keys are not used up by the
            ' cell editor. The key is then passed to the list when it is open.
            If e.KeyCode = Keys.Down Or e.KeyCode = Keys.PageDown Or e.KeyCode = Keys.Up Or e.KeyCode = Keys.PageUp Then
                If SpreadControl Then
                    If Not AcSpCtrl Is Nothing Then
                        AcSpCtrl.EditModePermanent = False
                    End If
                End If
                If IsShowing Then
                    MyForms.FSpreadList.TopMost = True
                    MyForms.FSpreadList.BringToFront()
                    MyForms.FSpreadList.MdiParent = MyForms.FMDIForm.MdiParent
                    MyForms.FSpreadList.FpAutoList.Focus()
                    MyForms.FSpreadList.FpAutoList_KeyUp(sender, e)
                    If e.KeyCode = Keys.Down Then
                        ' Down selects row 1 when the list has at least two rows, otherwise row 0.
                        ' Example: five rows give RowCount-1 = 4, so row 1.
                        If MyForms.FSpreadList.FpAutoList.ActiveSheet.RowCount - 1 >= 1 Then ' Checks if only one row is present then the cursor stays at the same row.
                            MyForms.FSpreadList.FpAutoList.ActiveSheet.OperationMode = FarPoint.Win.Spread.OperationMode.SingleSelect
                            MyForms.FSpreadList.FpAutoList.ActiveSheet.AddSelection(1, 0, 1, MyForms.FSpreadList.FpAutoList.ActiveSheet.ColumnCount)
                            MyForms.FSpreadList.FpAutoList.ActiveSheet.SetActiveCell(1, 0)
                        Else
                            MyForms.FSpreadList.FpAutoList.ActiveSheet.OperationMode = FarPoint.Win.Spread.OperationMode.SingleSelect
                            MyForms.FSpreadList.FpAutoList.ActiveSheet.SetActiveCell(0, 1)
                            MyForms.FSpreadList.FpAutoList.ActiveSheet.AddSelection(0, 0, 1, MyForms.FSpreadList.FpAutoList.ActiveSheet.ColumnCount)
                        End If
                    ElseIf e.KeyCode = Keys.PageDown Then
                        ' PageDown jumps to row 8 when there are at least nine rows, otherwise to
                        ' the last row. Example: six rows give row 5.
                        If MyForms.FSpreadList.FpAutoList.ActiveSheet.RowCount - 1 >= 8 Then ' Checks if only page is present then the cursor stays at the same row.
                            MyForms.FSpreadList.FpAutoList.ActiveSheet.OperationMode = FarPoint.Win.Spread.OperationMode.SingleSelect
                            MyForms.FSpreadList.FpAutoList.ActiveSheet.AddSelection(8, 0, 1, MyForms.FSpreadList.FpAutoList.ActiveSheet.ColumnCount)
                            MyForms.FSpreadList.FpAutoList.ActiveSheet.SetActiveCell(8, 0)
                        Else
                            MyForms.FSpreadList.FpAutoList.ActiveSheet.OperationMode = FarPoint.Win.Spread.OperationMode.SingleSelect
                            MyForms.FSpreadList.FpAutoList.ActiveSheet.AddSelection(MyForms.FSpreadList.FpAutoList.ActiveSheet.RowCount - 1, 0, 1, MyForms.FSpreadList.FpAutoList.ActiveSheet.ColumnCount)
                            MyForms.FSpreadList.FpAutoList.ActiveSheet.SetActiveCell((MyForms.FSpreadList.FpAutoList.ActiveSheet.RowCount - 1), 0)
                        End If
                    End If
                    MyForms.FSpreadList.FpAutoList_KeyUp(sender, e)
                End If
            End If
            ' The comparison uses > NumPad0, so NumPad1 to NumPad9 reach the list but NumPad0 does
            ' not.
            If e.KeyCode > Keys.NumPad0 And e.KeyCode <= Keys.NumPad9 Then
                If IsShowing Then
                    MyForms.FSpreadList.FpAutoList.Focus()
                    MyForms.FSpreadList.FpAutoList_KeyDown(sender, e)
                End If
            End If
            ' The Apps key on a spread, or Right on a text editor, opens the column popup when a
            ' master list is given. Any open auto-list is hidden first.
            If (Not (ActiveSpr Is Nothing) And e.KeyCode = Keys.Apps) Or (Not (ActiveText Is Nothing) And e.KeyCode = Keys.Right) Then
                'Ctrl append was used in product search selection. But that Ctrl+v purchase product combo entry opens product search select form.So that has restricted...
                If Master > 0 Then
                    If IsShowing Then
                        MyForms.FSpreadList.Hide()
                        IsShowing = False
                    End If
                    ' On the RBILL form's BILLPRODUCTS spread, the product popup stays closed
                    ' while RetailBillProductALSearchmode evaluates to 0.
                    If Master = AUTOLISTMASTER.PRODUCT And UCase(ActiveFrm.Name) = "RBILL" Then
                        If Not ActiveSpr Is Nothing Then
                            If UCase(ActiveSpr.Name) = "BILLPRODUCTS" Then
                                If Val(RetailBillProductALSearchmode) = 0 Then
                                    Exit Sub
                                End If
                            End If
                        End If

                    End If
                    MyForms.FColPopUp = New FrmColPopUp
                    MyForms.FColPopUp.StartPosition = FormStartPosition.Manual
                    ' An MDIForm is created if none exists, so its Location can be read for the
                    ' positioning below.
                    If MyForms.FMDIForm Is Nothing Then MyForms.FMDIForm = New MDIForm
                    ' For a text editor, the popup sits under the control, from the MDI and form
                    ' positions plus fixed offsets of 84 and 25. When the control sits inside a
                    ' container other than the form, the container's offset and Y1 or X1 are
                    ' added.
                    If ActiveSpr Is Nothing Then
                        If ACtr.Parent.Name = ActiveFrm.Name Then
                            MyForms.FColPopUp.Top = MyForms.FMDIForm.Location.Y + ActiveFrm.Location.Y + 84 + ACtr.Location.Y + 25
                        Else
                            MyForms.FColPopUp.Top = MyForms.FMDIForm.Location.Y + ActiveFrm.Location.Y + 84 + ACtr.Location.Y + ACtr.Parent.Location.Y + 25 + Y1
                        End If
                        If ACtr.Parent.Name = ActiveFrm.Name Then
                            MyForms.FColPopUp.Left = MyForms.FMDIForm.Location.X + 5 + ActiveFrm.Location.X + ACtr.Location.X
                        Else
                            MyForms.FColPopUp.Left = MyForms.FMDIForm.Location.X + 5 + ActiveFrm.Location.X + ACtr.Location.X + ACtr.Parent.Location.X + X1
                        End If
                    Else
                        ' For a spread, X1 moves the popup vertically and Y1 moves it
                        ' horizontally, the reverse of the text-editor case. A form at Y 0 or
                        ' above the top uses a position based only on caption and menu heights.
                        If ActiveFrm.Location.Y > 0 Then
                            MyForms.FColPopUp.StartPosition = FormStartPosition.Manual
                            MyForms.FColPopUp.Top = ActiveFrm.Location.Y + SystemInformation.CaptionHeight * 2 + MenuBarHeight + X1
                        Else
                            MyForms.FColPopUp.StartPosition = FormStartPosition.Manual
                            MyForms.FColPopUp.Top = SystemInformation.CaptionHeight + MenuBarHeight + X1
                        End If
                        MyForms.FColPopUp.Left = 6 + ActiveFrm.Location.X + Y1
                    End If
                    MyForms.FColPopUp.MdiParent = MyForms.FMDIForm.MdiParent
                    MyForms.FColPopUp.BringToFront()
                    MyForms.FColPopUp.ACtr = ACtr
                    MyForms.FColPopUp.ActiveFormId = ActiveFormId
                    MyForms.FColPopUp.Master = Master
                    MyForms.FColPopUp.ActiveFrm = CType(ActiveFrm, XtraForm)
                    MyForms.FColPopUp.Show()
                End If
                If e.KeyCode = Keys.Escape Then
                    If Not MyForms.FColPopUp.IsDisposed Then
                        MyForms.FColPopUp.Close()
                    End If
                End If
            End If
        Catch ert As Exception
            ' Any failure while handling the key, such as ActiveFrm being Nothing during
            ' positioning, is shown to the user rather than raised.
            DevExpress.XtraEditors.XtraMessageBox.Show(FormatErrorMessage(ert, ErrorMsgFormat.Detailed), MsgHeader, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub
    Public Shared Sub Column_Click(ByVal sender As Object, ByVal e As Global.DevExpress.XtraBars.ItemClickEventArgs)
        Try


        Catch ert As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show(FormatErrorMessage(ert, ErrorMsgFormat.Detailed), MsgHeader, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub
#End Region
End Class
