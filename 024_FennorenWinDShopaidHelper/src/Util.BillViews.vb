' Opens read-only bill, purchase and quotation views next to the calling form, shows a floating
' text box over a grid cell whose text is too long to read in place, and reapplies a saved column
' layout to a report grid. The view launchers copy their arguments into a new form, load its data
' and show it; 0, Nothing and 99 mean "leave the form's own value". CallTextBox works out where
' the active cell sits on screen and passes that to DisplayinTextbox. DisplayinTextbox closes any
' popup it opened before, using the shared IsShow flag and FFrmdisplay form.
' GetReportSpreadSetting reads pipe-separated lists stored per module and grid name, then
' reorders, sizes, locks and hides columns from them.
Option Strict Off

#Region " Imports "

Imports FennorenExceptionHandler
Imports Fennoren.Win.Logon.Util
Imports Fennoren
Imports Fennoren.Win.Shopaid
Imports Fennoren.Win.DShopaid.Helper.MyForms
Imports Fennoren.Win.DShopaid.Helper.MyFrms
Imports Fennoren.Win.DShopaid.Common
Imports Fennoren.Win.ShopaidExceptions
Imports Fennoren.Win.DShopaid.Inventory
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports DevExpress.XtraEditors
Imports DevExpress.XtraBars
Imports DevExpress.Utils
Imports Fennoren.Win.DShopaid.Helper.MyValidator

#End Region

Partial Public Class Util


#Region " Variables "

    REM For Filters


#End Region

#Region " View toolstrip "



    ''' <summary>
    ''' Builds a bill view, loads its data, selects the first grid cell and shows it; exceptions go
    ''' back to the caller.
    ''' </summary>
    Public Shared Sub ShowBillView(ByVal ActiveFrm As XtraForm, ByVal BDate As Date, ByVal BNumber As String, Optional ByVal BillNumber As Integer = 0, _
                                   Optional ByVal SeriesName As String = Nothing, Optional ByVal TransMode As Integer = 99, Optional ByVal TerminalNumber As Integer = 1, Optional ByVal BillCollection As Collection = Nothing, _
                                   Optional ByVal CollectionRowIndex As Integer = 0, Optional ByVal BillViewCaption As String = "", Optional ByVal ShowRestictedSeriesincludereports As Boolean = False)
        Dim Frm As New Fennoren.Win.DShopaid.Billcopies.BillView
        Try
            If BillNumber <> 0 Then Frm.BillNumber = BillNumber
            If BNumber IsNot Nothing Then Frm.BNumber = BNumber
            Frm.BDate = BDate
            Frm.SeriesName = SeriesName
            If TransMode <> 99 Then Frm.TransMode = TransMode

            ' The caller's MdiParent is reused, so the view opens in the same MDI container; for a
            ' caller with no MDI parent this is Nothing and the view opens as a top-level form.
            Frm.MasterForm = ActiveFrm
            Frm.MdiParent = ActiveFrm.MdiParent
            Frm.FrmObject = ActiveFrm
            ' The menu id is looked up by its caption text, accelerator ampersand included.
            Frm.MenuId = GetMenuID("BILL VIE&W")
            Frm.InputsBasedOnBNumber = True

            Frm.BillCollection = BillCollection
            Frm.CollectionRowId = CollectionRowIndex

            Frm.BillViewCaption = BillViewCaption

            ' Loading comes before SetActiveCell(0, 0) and Show, so the grid holds its rows by the
            ' time the first cell is selected and the form appears.
            Frm.LoadBillInformation()

            Frm.sprProductInfo.ActiveSheet.SetActiveCell(0, 0)
            Frm.sprProductInfo.Focus()
            Frm.Show()
            Frm.ActiveControl.Name = "sprproductinfo"
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Shared Sub ShowPurchaseView(ByVal ActiveFrm As XtraForm, ByVal PDate As Date, ByVal PNumber As String, Optional ByVal GrnNumber As Integer = 0, _
                                      Optional ByVal SeriesName As String = Nothing, Optional ByVal TransMode As Integer = 99, Optional ByVal TerminalNumber As Integer = 1, Optional ByVal PurchaseCollection As Collection = Nothing, _
                                   Optional ByVal CollectionRowIndex As Integer = 0, Optional ByVal PurchaseViewCaption As String = "")
        Try
            ' Same setup as ShowBillView, but the data comes from LoadGrnInformation and no grid
            ' cell is preselected or focused.
            Dim Frm As New Fennoren.Win.DShopaid.InwardCopies.PurchaseView
            If GrnNumber <> 0 Then Frm.GrnNumber = GrnNumber
            If PNumber IsNot Nothing Then Frm.PNumber = PNumber
            Frm.PDate = PDate
            Frm.SeriesName = SeriesName
            If TransMode <> 99 Then Frm.TransMode = TransMode

            Frm.MasterForm = ActiveFrm
            Frm.MdiParent = ActiveFrm.MdiParent
            Frm.FrmObject = ActiveFrm
            Frm.MenuId = GetMenuID("PURCHASE VIEW")
            Frm.InputsBasedOnBNumber = True

            ' The purchase collection and row go into the form's BillCollection and
            ' CollectionRowId properties.
            Frm.BillCollection = PurchaseCollection
            Frm.CollectionRowId = CollectionRowIndex

            Frm.GrnViewCaption = PurchaseViewCaption

            Frm.LoadGrnInformation()
            Frm.Show()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Shared Sub QuotationView(ByVal QuotationType As Integer, ByVal ActiveFrm As XtraForm, ByVal QDate As Date, ByVal QNumber As String, Optional ByVal QuotationNumber As Integer = 0, Optional ByVal TransMode As Integer = 99, Optional ByVal QuotationCollection As Collection = Nothing, _
                                  Optional ByVal CollectionRowIndex As Integer = 0, Optional ByVal QuotationViewCaption As String = "")
        ' Same pattern as ShowBillView, except that no series name or menu id is set on the form.
        Dim Frm As New Fennoren.Win.DShopaid.Billcopies.QuotationView
        Try
            If QuotationNumber <> 0 Then Frm.QuotationNumber = QuotationNumber
            If QNumber IsNot Nothing Then Frm.QNumber = QNumber
            Frm.Qdate = QDate
            If TransMode <> 99 Then Frm.TransMode = TransMode

            Frm.MasterForm = ActiveFrm
            Frm.MdiParent = ActiveFrm.MdiParent
            Frm.FrmObject = ActiveFrm

            Frm.InputsBasedOnQNumber = True

            Frm.QuotationCollection = QuotationCollection
            Frm.CollectionRowId = CollectionRowIndex

            Frm.QuotationViewCaption = QuotationViewCaption

            Frm.LoadBillInformation()

            Frm.sprProductInfo.ActiveSheet.SetActiveCell(0, 0)
            Frm.sprProductInfo.Focus()
            Frm.Show()
            Frm.ActiveControl.Name = "sprproductinfo"

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

#End Region

#Region " Filter "

    ''' <summary>
    ''' Parameter X is the vertical offset and Y the horizontal one; CallTextBox passes its
    ''' row-based value as X and its column-based value as Y.
    ''' </summary>
    Public Shared Sub DisplayinTextbox(ByVal Activefrm As Form, ByVal Activectrl As FpSpread, ByVal RowIndex As Integer, _
                                       ByVal ColIndex As Integer, ByVal X As Int16, ByVal Y As Int16, ByVal maxlen As Int16)

        Try
            ' A popup from an earlier call is closed first, so a new call never leaves two of them
            ' on screen.
            If IsShow = True Then
                FFrmdisplay.Close()
            End If
            ' The popup only appears when the cell text has at least maxlen characters;
            ' CallTextBox passes 25.
            If Len(Activectrl.ActiveSheet.Cells(RowIndex, ColIndex).Text) >= maxlen Then

                Activectrl.EditModeReplace = False

                Activectrl.ActiveSheet.SetActiveCell(RowIndex, Activectrl.ActiveSheet.ActiveColumnIndex)
                Activectrl.Focus()
                ' IsShow is cleared just before it is tested, so the next block always runs and a
                ' new popup is built on each qualifying call.
                IsShow = False
                If IsShow = False Then
                    FFrmdisplay = New FrmDisplay
                    ' Stays at (0, 0) when the form has no MDI parent, so only the form's own
                    ' location counts.
                    Dim ParentLocation As System.Drawing.Point = System.Drawing.Point.Empty
                    If Activefrm.MdiParent IsNot Nothing Then ParentLocation = Activefrm.MdiParent.Location
                    FFrmdisplay.M_Activectrl = Activectrl
                    FFrmdisplay.M_Activefrm = CType(Activefrm, XtraForm)
                    FFrmdisplay.M_RowIndex = RowIndex
                    FFrmdisplay.M_ColIndex = ColIndex
                    FFrmdisplay.M_X = X
                    FFrmdisplay.M_Y = Y
                    FFrmdisplay.M_maxlen = maxlen
                    FFrmdisplay.StartPosition = FormStartPosition.Manual
                    ' With the parent at (0, 0), the form at (50, 40), X = 100 and Y = 200: Top =
                    ' 0 + 40 + 89 + 100 = 229 and Left = 0 + 10 + 50 + 200 = 260.
                    FFrmdisplay.Top = ParentLocation.Y + Activefrm.Location.Y + 89 + X
                    FFrmdisplay.Left = (ParentLocation.X + 10) + Activefrm.Location.X + Y
                    ' The popup is one text-box line high and exactly as wide as the grid column
                    ' it covers.
                    FFrmdisplay.Height = FFrmdisplay.TxtString.Height + 1
                    FFrmdisplay.TxtString.Width = CInt(Activectrl.ActiveSheet.Columns(ColIndex).Width)
                    FFrmdisplay.Width = FFrmdisplay.TxtString.Width
                    FFrmdisplay.TopMost = True
                    FFrmdisplay.TxtString.Text = Activectrl.ActiveSheet.Cells(RowIndex, ColIndex).Text
                    FFrmdisplay.Show()

                    ' Focus goes back to the grid after Show, so keystrokes keep going to the cell
                    ' while the popup only displays its text.
                    Activectrl.Focus()
                    Activectrl.EditModeReplace = False
                    IsShow = True
                End If
            Else
                ' For short text the grid goes back to replace mode; IsShow keeps its old value
                ' here.
                Activectrl.EditModeReplace = True
            End If
        Catch ex As Exception
            ' Errors are shown in a message box rather than rethrown, so a placement failure does
            ' not interrupt editing.
            XtraMessageBox.Show(FormatErrorMessage(ex, ErrorMsgFormat.Normal), MsgHeader, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    ''' <summary>
    ''' Converts the active cell's row and column into pixel offsets and asks DisplayinTextbox to
    ''' show the popup there.
    ''' </summary>
    Public Shared Sub CallTextBox(ByVal spreadCtrl As FpSpread, ByVal Activefrm As System.Windows.Forms.Form, ByVal extraval As Int16, Optional ByVal tabctrl As System.Windows.Forms.TabControl = Nothing)
        Try
            Dim Ctrlwidth As Short
            Dim i As Short
            Dim sprview As SheetView
            sprview = spreadCtrl.ActiveSheet

            Dim y, X As Int16
            ' Rows scrolled off the top of viewport 0 are subtracted, so this is the cell's row
            ' within the visible area.
            y = sprview.ActiveRowIndex - spreadCtrl.GetViewportTopRow(0)

            If (tabctrl Is Nothing) Then
                ' Each row is taken as 20.5 pixels. Example: active row 7, top visible row 3,
                ' spread Top 30, extraval 10 gives 30 + 4 × 20.5 + 10 = 122. The Double result is
                ' narrowed to Int16 because Option Strict is off.
                y = spreadCtrl.Top + (y * 20.5) + extraval
            Else
                y = spreadCtrl.Top + (y * 20.5) + tabctrl.Top + extraval
            End If

            ' Sums the widths of all columns left of the active one; for column 0 the loop does
            ' not run and the sum stays 0.
            For i = 0 To sprview.ActiveColumnIndex - 1
                Ctrlwidth = Ctrlwidth + sprview.Columns(i).Width

            Next


            If (tabctrl Is Nothing) Then
                ' Without a tab control the offset is pulled 3 pixels left; with one, the tab
                ' control's Left is added instead.
                X = Ctrlwidth + spreadCtrl.Left - 3
            Else
                X = Ctrlwidth + spreadCtrl.Left + tabctrl.Left

            End If

            DisplayinTextbox(Activefrm, spreadCtrl, sprview.ActiveRowIndex, sprview.ActiveColumnIndex, y, X, 25)

            sprview = Nothing
        Catch ex As Exception
            XtraMessageBox.Show(FormatErrorMessage(ex, ErrorMsgFormat.Normal), MsgHeader, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try

    End Sub
    ''' <summary>
    ''' Same arithmetic as the overload above, for a DevExpress XtraTabControl host.
    ''' </summary>
    Public Shared Sub CallTextBox(ByVal spreadCtrl As FpSpread, ByVal Activefrm As Form, ByVal extraval As Int16, ByVal tabctrl As DevExpress.XtraTab.XtraTabControl)
        Try
            Dim Ctrlwidth As Short
            Dim i As Short
            Dim sprview As SheetView
            sprview = spreadCtrl.ActiveSheet

            Dim y, X As Int16
            y = sprview.ActiveRowIndex - spreadCtrl.GetViewportTopRow(0)

            If (tabctrl Is Nothing) Then
                y = spreadCtrl.Top + (y * 20.5) + extraval
            Else
                y = spreadCtrl.Top + (y * 20.5) + tabctrl.Top + extraval
            End If

            For i = 0 To sprview.ActiveColumnIndex - 1
                Ctrlwidth = Ctrlwidth + sprview.Columns(i).Width

            Next


            If (tabctrl Is Nothing) Then
                X = Ctrlwidth + spreadCtrl.Left - 3
            Else
                X = Ctrlwidth + spreadCtrl.Left + tabctrl.Left

            End If

            DisplayinTextbox(Activefrm, spreadCtrl, sprview.ActiveRowIndex, sprview.ActiveColumnIndex, y, X, 25)

            sprview = Nothing
        Catch ex As Exception
            XtraMessageBox.Show(FormatErrorMessage(ex, ErrorMsgFormat.Normal), MsgHeader, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try

    End Sub

#End Region


#Region "Report Setttings "

    ''' <summary>
    ''' Returns True once a saved layout has been applied, and False when none is stored for this
    ''' module and grid or when any step throws.
    ''' </summary>
    Public Shared Function GetReportSpreadSetting(ByVal ModuleName As String, ByVal spreadControl As FarPoint.Win.Spread.FpSpread, ByVal con As System.Data.IDbConnection) As Boolean
        Try
            Dim criteria As String
            Dim columnWidth, columnIndexes, lockedcolumn, visiblecolumn As Object
            Dim i, cnter As Integer
            Dim thisIdx As Int16
            Dim hshcollforSprHeaderdtls As System.Collections.Hashtable
            Dim FoundFlag As Boolean

            ' Single quotes in the module and grid names are doubled so they stay inside the
            ' quoted literals of the criteria.
            criteria = "ModuleName = '" & Replace(ModuleName, "'", "''") & "' and SpreadName = '" & Replace(spreadControl.Name, "'", "''") & "'"
            Try
                Dim spreadInfo As New Fennoren.DShopaid.Data4Sql.SpreadHeaderInfo(criteria, con, Nothing, False)
                ' The four settings are parallel pipe-separated lists: column labels, widths,
                ' locked flags and visible flags, matched by position.
                columnWidth = Split(spreadInfo.ColumnWidth, "|")
                columnIndexes = Split(spreadInfo.ColumnIndexes, "|")

                lockedcolumn = Split(spreadInfo.LockedColumn, "|")
                visiblecolumn = Split(spreadInfo.VisibleColumn, "|")

                hshcollforSprHeaderdtls = New Hashtable

                With spreadControl.ActiveSheet
                    ' The lookup table is read with upper-cased labels, so labels match without
                    ' regard to case.
                    LoadHeaderDetailsinHashTable(hshcollforSprHeaderdtls, spreadControl)

                    With spreadControl.ActiveSheet
                        For i = 0 To .Columns.Count - 1
                            FoundFlag = False
                            For cnter = 0 To UBound(columnIndexes)
                                If UCase(.Columns(i).Label) = UCase(columnIndexes(cnter)) Then
                                    FoundFlag = True
                                    Exit For
                                End If
                            Next
                            If FoundFlag = False Then Exit For
                        Next
                    End With

                    ' Stored labels are moved, in stored order, into positions 0, 1, 2 and so on;
                    ' grid columns not in the list end up after them.
                    cnter = 0
                    ' for re arranging column
                    For i = 0 To UBound(columnIndexes)
                        ' The table is rebuilt on every pass because each MoveColumn shifts the
                        ' indexes of the other columns.
                        LoadHeaderDetailsinHashTable(hshcollforSprHeaderdtls, spreadControl)
                        If hshcollforSprHeaderdtls.Contains(UCase(columnIndexes(i))) Then
                            thisIdx = CType(GetHeaderIndex(CStr(columnIndexes(i)), hshcollforSprHeaderdtls), Int16)
                            ' Example: grid A, B, C and stored "C|A": C moves to 0, giving C, A,
                            ' B, then A moves to 1, and the order stays C, A, B.
                            .MoveColumn(thisIdx, cnter, True)
                            cnter = cnter + 1
                        End If

                    Next

                    ' for width
                    cnter = 0
                    For i = 0 To UBound(columnIndexes)
                        ' Entry i of the widths, locked and visible flags goes to the position
                        ' its column was moved to; stored labels missing from the grid are
                        ' skipped. The four pipe lists must have the same number of entries. A
                        ' shorter list throws partway through, leaving earlier columns changed,
                        ' and ends in Return False. A non-numeric width gives Val 0.
                        If Not hshcollforSprHeaderdtls.Contains(UCase(columnIndexes(i))) Then Continue For
                        .Columns(cnter).Width = Val(columnWidth(i))
                        ' "0" unlocks the column; any other value locks it and also stops it
                        ' taking focus.
                        If lockedcolumn(i) = "0" Then
                            .Columns(cnter).Locked = False
                        Else
                            .Columns(cnter).Locked = True
                            .Columns(cnter).CanFocus = False
                        End If
                        ' "0" hides the column; any other value shows it.
                        If visiblecolumn(i) = "0" Then
                            .Columns(cnter).Visible = False
                        Else
                            .Columns(cnter).Visible = True
                        End If
                        cnter = cnter + 1
                    Next
                End With
                Return True

            Catch ex As Fennoren.DShopaid.SpreadHeaderInfoNotFoundException
                ' No stored layout for this module and grid: the grid keeps its design-time
                ' layout.
                Return False

            End Try
        Catch ex As System.Exception
            Return False
        End Try

    End Function

#End Region


End Class
