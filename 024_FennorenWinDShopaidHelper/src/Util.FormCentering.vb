' Shared helpers of the Util class for the Windows Forms client. They place forms on the screen or
' inside an MDI parent, flip signs and colour cells in FarPoint spread sheets, find rows by their
' first-column text, fetch the next bill number through stored procedures, and build a role-based
' MainMenu from database permissions. The centering routines chain together: TB_CenterForm hands
' off to TB_CenterForm32 when the taskbar must be considered, which reads the work area from
' TB_GetDesktopWorkArea, while TB_CenterFormInMDI relies on the two private scale helpers. MyMenus
' depends on menuHashTable for captions and on a connection it opens and closes itself. Most
' routines wrap their work in Try blocks that show the error in an XtraMessageBox rather than
' rethrowing, so a failing function hands back its type's default value.
Option Strict Off
Option Explicit On

Imports Fennoren.Win.Shopaid
Imports DevExpress.XtraEditors
Imports FarPoint.Win.Spread
Imports FarPoint.Win
Imports System.Drawing.Printing
Imports System.Data
Imports System.Data.SqlClient
Imports Fennoren.Win.Dshopaid.FacPack
Imports Fennoren.Win.Shopaid4Sql.clsResources
Imports System.Linq
Imports System.Windows.Forms
Imports FarPoint.Win.Spread.CellType
Partial Public Class Util

    '************************    Begin:All constants and Enumerations    ************************	
#Region "Constants and Enumurations"

    ' Common Nitification message header.

#End Region
    '************************    End:All constants and Enumerations    ************************	
#Region "Common methods usage"
    'for Edit authentication
    Public Shared Sub ShowUserAuthentication(ByVal UserDataTable As DataTable, ByVal OptGrp As Integer, ByVal Key As String, ByVal ModuleId As Integer, ByVal Reason As Integer, ByVal frm As Form, ByVal Ctrl As Control, ByVal Ev As MyEvent1, Optional ByVal Row As Integer = 0, Optional ByVal Col As Integer = 0)
        ' Opens the authentication form without waiting for it. A new instance is stored in
        ' FUserAuthentication, and the caller's context (data table, option group, key, module,
        ' reason, target form, control and spread cell) goes into frmUserAuthentication members.
        ' The event goes onto the new instance. Because Show is non-modal, this call returns at
        ' once and cannot pass back an outcome; Ev is the only hook handed over.
        Try
            FUserAuthentication = New frmUserAuthentication
            frmUserAuthentication.UserDataTable = UserDataTable
            frmUserAuthentication.optGrp = OptGrp
            frmUserAuthentication.Key = Key
            frmUserAuthentication.ModuleId = ModuleId
            frmUserAuthentication.Reasonid = Reason
            frmUserAuthentication.frm = frm
            frmUserAuthentication.ctr = Ctrl
            frmUserAuthentication.row = Row
            frmUserAuthentication.Col = Col
            FUserAuthentication.Ev = Ev
            ' Makes the form an MDI child of FMDIForm so it opens inside the main window; FMDIForm
            ' must be an MDI container or the assignment throws.
            FUserAuthentication.MdiParent = FMDIForm
            FUserAuthentication.Show()
        Catch ex As Exception
            'Error Logging
            XtraMessageBox.Show(FormatErrorMessage(ex, ErrorMsgFormat.WithSourceLineNumber), MsgHeader, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub
    ''' <summary>
    ''' To Set Negetive values In Spread
    ''' </summary>
    ''' <param name="SpreadControl"></param>
    ''' <remarks></remarks>
    Public Shared Sub SetNegativeValueInSpread(ByVal SpreadControl As FpSpread, ByVal ColumnIndex As Collection)
        ' Turns every positive number in the listed columns of the active sheet into its negative,
        ' leaving zero, blank and negative cells untouched. ColumnIndex is a VB Collection, so it
        ' is read from index 1 to Count, and each item is a sheet column index. Example: a cell
        ' showing "125.50" in a listed column becomes -125.5 and gets the number cell type below.
        Dim sView As SheetView
        Dim lIndex As Integer
        Dim colIndex As Integer
        ' One NumberCellType instance is shared by every cell changed in this call, so a later
        ' change to its settings affects all of them.
        Dim _
        objDecimalCellType As New NumberCellType
        Try
            ' Decimal places are only set when the regional precision exceeds 2; a precision of 0,
            ' 1 or 2 keeps the cell type's default.
            If RegionalPrecision > 2 Then
                objDecimalCellType.DecimalPlaces = RegionalPrecision
            End If
            sView = SpreadControl.ActiveSheet
            For lIndex = 0 To sView.RowCount - 1
                For colIndex = 1 To ColumnIndex.Count
                    ' Val reads the leading numeric part of the text and yields 0 for text that
                    ' does not start with a number, so such cells are skipped.
                    If Val(sView.Cells(lIndex, ColumnIndex(colIndex)).Text) > 0 Then
                        sView.Cells(lIndex, ColumnIndex(colIndex)).CellType = objDecimalCellType
                        ' Assigning the Double back to Text relies on Option Strict Off for the
                        ' implicit conversion to string.
                        sView.Cells(lIndex, ColumnIndex(colIndex)).Text = Val(sView.Cells(lIndex, ColumnIndex(colIndex)).Text) * -1
                    End If
                Next colIndex
            Next
            sView = Nothing
        Catch ex As Exception
            'Error Logging
            XtraMessageBox.Show(FormatErrorMessage(ex, ErrorMsgFormat.WithSourceLineNumber), MsgHeader, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try

    End Sub
    ''' <summary>
    ''' To Set Positive values In Spread
    ''' </summary>
    ''' <param name="SpreadControl">Spread Control</param>
    ''' <param name="ColumnIndex">Column Index</param>
    ''' <remarks></remarks>
    Public Shared Sub SetPositiveValueInSpread(ByVal SpreadControl As FpSpread, ByVal ColumnIndex As Collection)
        ' Mirror of SetNegativeValueInSpread: negative values in the listed columns become
        ' positive, for example "-40" becomes 40. The cell type is left as it is, so formatting
        ' follows whatever type the cell already had.
        Dim sView As SheetView
        Dim lIndex As Integer
        Dim colIndex As Integer
        Try
            sView = SpreadControl.ActiveSheet
            For lIndex = 0 To sView.RowCount - 1
                For colIndex = 1 To ColumnIndex.Count
                    If Val(sView.Cells(lIndex, ColumnIndex(colIndex)).Text) < 0 Then
                        sView.Cells(lIndex, ColumnIndex(colIndex)).Text = Val(sView.Cells(lIndex, ColumnIndex(colIndex)).Text) * -1
                    End If
                Next colIndex
            Next
            sView = Nothing
        Catch ex As Exception
            'Error Logging
            XtraMessageBox.Show(FormatErrorMessage(ex, ErrorMsgFormat.WithSourceLineNumber), MsgHeader, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub
    ''' <summary>
    ''' To set the form to center nehavior mode
    ''' </summary>
    ''' <param name="frm"></param>
    ''' <param name="lOffsetLeftPixels"></param>
    ''' <param name="lOffsetTopPixels"></param>
    ''' <param name="bConsiderTaskbar"></param>
    ''' <param name="bAlreadyCentered"></param>
    ''' <remarks></remarks>
    Public Sub TB_CenterForm(ByVal frm As Form, Optional ByVal FixedMode As Boolean = False, Optional ByVal lOffsetLeftPixels As Integer = 0, Optional ByVal lOffsetTopPixels As Integer = 0, Optional ByVal bConsiderTaskbar As Boolean = False, Optional ByRef bAlreadyCentered As Object = Nothing)
        ' Positions a normal-state form in one of three places, then adds the offsets: the desktop
        ' work area (bConsiderTaskbar), the TB_Zone rectangle when one is set, or the middle of
        ' the primary screen. Minimized and maximized forms are only touched by the FixedMode
        ' block. Example for the plain screen case: on a 1920x1080 screen an 800x600 form gets
        ' left (1920-800)\2 = 560 and top (1080-600)\2 = 240.
        Dim lScreenWidth As Integer = Screen.PrimaryScreen.Bounds.Width
        Dim lScreenHeight As Integer = Screen.PrimaryScreen.Bounds.Height
        Dim lNewLeft As Integer
        Dim lNewTop As Integer
        With frm
            If .WindowState = System.Windows.Forms.FormWindowState.Normal Then
                If bConsiderTaskbar Then
                    ' The taskbar-aware branch exits here, so FixedMode is not applied on this
                    ' path.
                    TB_CenterForm32(frm, lOffsetLeftPixels, lOffsetTopPixels)
                    Exit Sub
                Else
                    ' A zone counts as set when its width and height add up to more than zero, and
                    ' the form is centred on the zone's midpoint. Example: zone left 100 and width
                    ' 1000 with an 800-wide form gives 100 + 500 - 400 = 200.
                    If TB_ZoneWidth + TB_ZoneHeight > 0 Then
                        lNewLeft = TB_ZoneLeft + TB_ZoneWidth \ 2 - .Width \ 2 + lOffsetLeftPixels
                        lNewTop = TB_ZoneTop + TB_ZoneHeight \ 2 - .Height \ 2 + lOffsetTopPixels
                        ' Clamps the zone result against the primary screen bounds. An overflow on
                        ' the right or bottom shifts the form back so its far edge meets the
                        ' screen edge, and a negative position becomes 0. Only one side is checked
                        ' per axis, so a form wider or taller than the screen ends with a negative
                        ' position.
                        If lNewLeft + .Width > lScreenWidth Then
                            lNewLeft = lScreenWidth - .Width
                        Else
                            If lNewLeft < 0 Then lNewLeft = 0
                        End If
                        If lNewTop + .Height > lScreenHeight Then
                            lNewTop = lScreenHeight - .Height
                        Else
                            If lNewTop < 0 Then lNewTop = 0
                        End If
                    Else
                        ' Without a zone there is no clamping, so an offset can push the form
                        ' partly off screen.
                        lNewLeft = (lScreenWidth - .Width) \ 2 + lOffsetLeftPixels
                        lNewTop = (lScreenHeight - .Height) \ 2 + lOffsetTopPixels
                    End If
                    ' bAlreadyCentered is only written when the caller passed a value; it then
                    ' reports that the form already sat at the computed spot and no move was made.
                    If .Left = lNewLeft And .Top = lNewTop Then
                        If Not IsNothing(bAlreadyCentered) Then
                            bAlreadyCentered = True
                        End If
                    Else
                        .SetBounds(lNewLeft, lNewTop, .Width, .Height)
                    End If
                End If
            End If
            ' FixedMode toggles the window through Maximized back to Normal, then centres it on
            ' the full primary screen, ignoring offsets and zone. The / division gives a Double
            ' that is rounded on assignment to Integer, e.g. (1080 - 601) / 2 = 239.5 becomes 240.
            If FixedMode Then
                .WindowState = FormWindowState.Maximized
                .WindowState = FormWindowState.Normal
                ' StartPosition only takes effect when a form is first shown, so for a visible
                ' form the Top and Left assignments below do the actual placement.
                .StartPosition = FormStartPosition.CenterScreen
                frm.Top = (Screen.PrimaryScreen.Bounds.Height - frm.Height) / 2
                frm.Left = (Screen.PrimaryScreen.Bounds.Width - frm.Width) / 2
            End If
        End With
    End Sub

    ''' <summary>
    ''' For Made form in center
    ''' </summary>
    ''' <param name="frm"></param>
    ''' <param name="lOffsetLeftPixels"></param>
    ''' <param name="lOffsetTopPixels"></param>
    ''' <param name="bAlreadyCentered"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function TB_CenterForm32(ByVal frm As Form, Optional ByVal lOffsetLeftPixels As Integer = 0, Optional ByVal lOffsetTopPixels As Integer = 0, Optional ByRef bAlreadyCentered As Object = Nothing) As Boolean
        ' Centres a normal-state form within the desktop work area (the screen minus the taskbar),
        ' shifted by the work area's origin and the given offsets. Returns True only when the form
        ' was actually moved. Example: a work area at (0,0) of 1920x1040 and an 800x600 form gives
        ' left 560 and top (1040-600)\2 = 220.
        Dim lScreenLeft As Integer
        Dim lScreenTop As Integer
        Dim lScreenWidth As Integer
        Dim lScreenHeight As Integer
        Dim lNewLeft As Integer
        Dim lNewTop As Integer
        Try
            TB_GetDesktopWorkArea(lScreenLeft, lScreenTop, lScreenWidth, lScreenHeight)
            lNewLeft = (lScreenWidth - frm.Width) \ 2 + lScreenLeft + lOffsetLeftPixels
            lNewTop = (lScreenHeight - frm.Height) \ 2 + lScreenTop + lOffsetTopPixels
            With frm
                If .WindowState = System.Windows.Forms.FormWindowState.Normal Then
                    ' When the caller supplies bAlreadyCentered the form is never moved. An
                    ' off-centre form leaves the flag untouched and the function returns False,
                    ' while a form already in place sets the flag to True. Passing nothing moves
                    ' the form whenever it is off-centre.
                    If frm.Left <> lNewLeft Or frm.Top <> lNewTop Then
                        If IsNothing(bAlreadyCentered) Then
                            .SetBounds(lNewLeft, lNewTop, .Width, .Height)
                            TB_CenterForm32 = True
                        End If
                    Else
                        If Not IsNothing(bAlreadyCentered) Then
                            bAlreadyCentered = True
                        End If
                    End If
                End If
            End With
        Catch ex As Exception
            'Error Logging
            XtraMessageBox.Show(FormatErrorMessage(ex, ErrorMsgFormat.WithSourceLineNumber), MsgHeader, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try

    End Function
    ''' <summary>
    ''' To get the desktop work area
    ''' </summary>
    ''' <param name="lScreenLeft"></param>
    ''' <param name="lScreenTop"></param>
    ''' <param name="lScreenWidth"></param>
    ''' <param name="lScreenHeight"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function TB_GetDesktopWorkArea(ByRef lScreenLeft As Integer, ByRef lScreenTop As Integer, ByRef lScreenWidth As Integer, ByRef lScreenHeight As Integer) As Boolean
        ' Both lines run before the Try, so an exception from the lookup reaches the caller.
        ' Screen.GetWorkingArea with an empty rectangle at the origin selects the display at or
        ' nearest to point (0,0), not the display holding any particular form.
        Dim r As Rectangle = New Rectangle
        r = Screen.GetWorkingArea(r)
        Try
            lScreenLeft = r.Left
            lScreenTop = r.Top
            lScreenWidth = r.Width
            lScreenHeight = r.Height

            ' Only assignments run inside the Try, so the function returns True whenever the
            ' lookup succeeded.
            TB_GetDesktopWorkArea = True
        Catch ex As Exception
            'Error Logging
            XtraMessageBox.Show(FormatErrorMessage(ex, ErrorMsgFormat.WithSourceLineNumber), MsgHeader, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try


    End Function
    ''' <summary>
    ''' Centres a normal-state child form inside the usable client area of an MDI parent, shrinking
    ''' it to fit and maximizing it on mid-sized parents. Example: a usable area of 1000x660 with an
    ''' 800x700 child gives left (1000-800)\2 = 100 and top (660-700)\2 = -20, clamped to 0. The
    ''' height is cut to 660, and because 660 lies in 640..699 the child is then maximized.
    ''' </summary>
    Public Sub TB_CenterFormInMDI(ByVal mdi As Form, ByVal frm As Form)
        Dim lMDIScaleWidth As Integer
        Dim lMDIScaleHeight As Integer
        Dim lNewLeft As Integer
        Dim lNewTop As Integer
        Dim bDone As Boolean
        Dim lMaxHeight As Integer = frm.Height
        Dim lMaxWidth As Integer = frm.Width
        Try
            With frm
                If .WindowState = System.Windows.Forms.FormWindowState.Normal Then
                    lMDIScaleWidth = GetMDIScaleWidth(mdi)
                    lMDIScaleHeight = GetMDIScaleHeight(mdi)
                    ' Nothing happens when either usable dimension is zero or less, which includes
                    ' the 0 the helpers return after an error.
                    If lMDIScaleWidth > 0 And lMDIScaleHeight > 0 Then
                        lNewLeft = (lMDIScaleWidth - .Width) \ 2
                        lNewTop = (lMDIScaleHeight - .Height) \ 2
                        If lNewLeft < 0 Then lNewLeft = 0
                        If lNewTop < 0 Then lNewTop = 0
                        ' Oversized children are cut down to the usable size and pinned to the
                        ' edge, so the bounds set below fit inside the area.
                        If .Width > lMDIScaleWidth Then
                            .Width = lMDIScaleWidth
                            lNewLeft = 0
                        End If
                        If .Height > lMDIScaleHeight Then
                            .Height = lMDIScaleHeight
                            lNewTop = 0
                        End If
                        .SetBounds(lNewLeft, lNewTop, .Width, .Height)
                        ' A usable height from 640 up to 699 pixels leads to maximizing the child
                        ' after positioning; other heights leave it at the computed bounds.
                        If lMDIScaleHeight >= 640 And lMDIScaleHeight < 700 Then
                            bDone = True
                            .WindowState = System.Windows.Forms.FormWindowState.Maximized
                        End If
                    End If
                End If
            End With
        Catch ex As Exception
            'Error Logging
            XtraMessageBox.Show(FormatErrorMessage(ex, ErrorMsgFormat.WithSourceLineNumber), MsgHeader, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    ''' <summary>
    ''' Usable height of the MDI area is the parent's client height, less the heights of controls
    ''' docked Top or Bottom, less 4 for the border. Example: client height 768 with a 30-pixel top
    ''' toolbar and a 22-pixel bottom status bar gives 768 - 30 - 22 - 4 = 712. On an error the
    ''' result stays 0.
    ''' </summary>
    Private Function GetMDIScaleHeight(ByVal mdi As Form) As Integer
        Dim oCtl As Control
        Dim mdiScaleHeight As Integer = mdi.ClientSize.Height
        Try
            For Each oCtl In mdi.Controls
                With oCtl
                    ' Only the MDI client and docked controls affect the
                    ' effective scale height. Exclude other controls.
                    If .GetContainerControl Is mdi Then
                        If .Dock = DockStyle.Top Or .Dock = DockStyle.Bottom Then
                            mdiScaleHeight = mdiScaleHeight - .Size.Height
                        End If

                    End If
                End With
            Next oCtl

            ' Subtract border.
            GetMDIScaleHeight = mdiScaleHeight - 4
        Catch ex As Exception
            'Error Logging
            XtraMessageBox.Show(FormatErrorMessage(ex, ErrorMsgFormat.WithSourceLineNumber), MsgHeader, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try

    End Function

    ''' <summary>
    ''' Same calculation across the width: client width, less the widths of Left- or Right-docked
    ''' controls, less 4. Example: 1024 wide with a 200-pixel left-docked panel gives 1024 - 200 - 4
    ''' = 820.
    ''' </summary>
    Private Function GetMDIScaleWidth(ByVal mdi As Form) As Integer
        Dim oCtl As Control
        Dim mdiScaleWidth As Integer = mdi.ClientSize.Width
        Try
            For Each oCtl In mdi.Controls
                With oCtl
                    ' Only the MDI client and docked controls affect the
                    ' effective scale width. Exclude other controls.
                    If .GetContainerControl Is mdi Then
                        If .Dock = DockStyle.Left Or .Dock = DockStyle.Right Then
                            mdiScaleWidth = mdiScaleWidth - .Size.Width
                        End If
                    End If
                End With
            Next oCtl

            ' Subtract border.
            GetMDIScaleWidth = mdiScaleWidth - 4
        Catch ex As Exception
            'Error Logging
            XtraMessageBox.Show(FormatErrorMessage(ex, ErrorMsgFormat.WithSourceLineNumber), MsgHeader, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try

    End Function
    '*****************************************************************
    '''<summary>
    ''' This function will give the row no selected from spread's Column 0 for the Str value
    '''</summary>
    '''<param name="Spread"></param>
    '''<param name="Str"></param>
    '''<returns></returns>
    '''<remarks></remarks>
    '*****************************************************************
    Public Shared Function GetRowno(ByVal Spread As FpSpread, ByVal Str As String) As Short
        ' Finds the first row of the active sheet whose column 0 text equals Str, ignoring case
        ' and surrounding spaces. No match also returns 0, so a result of 0 does not distinguish
        ' the first row from a miss; GetRownoCorrect returns -1 for a miss instead. The Integer
        ' row index is narrowed to Short on return.
        Dim rowindex As Integer
        Dim RetVal As Integer
        Try
            RetVal = 0
            For rowindex = 0 To Spread.ActiveSheet.RowCount - 1
                If UCase(Trim(Spread.ActiveSheet.Cells(rowindex, 0).Text)) = UCase(Trim(Str)) Then
                    RetVal = rowindex
                    GetRowno = RetVal
                    Exit Function
                End If
            Next rowindex
            GetRowno = RetVal
        Catch ex As Exception
            'Error Logging
            XtraMessageBox.Show(FormatErrorMessage(ex, ErrorMsgFormat.WithSourceLineNumber), MsgHeader, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try

    End Function

    '*****************************************************************
    '''<summary>
    ''' This function will give the row no selected from spread's Column 0 for the Str value
    '''</summary>
    '''<param name="Spread"></param>
    '''<param name="Str"></param>
    '''<returns></returns>
    '''<remarks></remarks>
    '*****************************************************************
    Public Shared Function GetRownoCorrect(ByVal Spread As FpSpread, ByVal Str As String) As Short
        ' Same case- and space-insensitive search over column 0, but a miss yields -1. Example:
        ' searching " abc" in a sheet whose rows hold "X" and "ABC" returns 1, and searching "Z"
        ' returns -1. If sheet access throws, the catch leaves the result at 0.
        Dim rowindex As Integer
        Dim RetVal As Integer
        Try
            RetVal = -1
            For rowindex = 0 To Spread.ActiveSheet.RowCount - 1
                If UCase(Trim(Spread.ActiveSheet.Cells(rowindex, 0).Text)) = UCase(Trim(Str)) Then
                    RetVal = rowindex
                    GetRownoCorrect = RetVal
                    Exit Function
                End If
            Next rowindex
            GetRownoCorrect = RetVal
        Catch ex As Exception
            'Error Logging
            XtraMessageBox.Show(FormatErrorMessage(ex, ErrorMsgFormat.WithSourceLineNumber), MsgHeader, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try

    End Function

    ''' <summary>
    ''' To set the Spread Forecolor
    ''' </summary>
    ''' <param name="spreadName"></param>
    ''' <param name="RowId"></param>
    ''' <param name="UnLockedForecolor"></param>
    ''' <param name="LockedForeColor"></param>
    ''' <param name="Isnotneed"></param>
    ''' <remarks></remarks>
    Public Shared Sub SetSpreadForeColor(ByVal spreadName As FpSpread, ByVal RowId As Integer, ByVal UnLockedForecolor As Color, ByVal LockedForeColor As Color, Optional ByVal Isnotneed As Boolean = False)
        'if True means not in edit mode otherwise in edit mode then control back color is Editfocuscolor
        Dim ColIndex As Integer
        ' Colours every cell of one row. Cells that are locked or cannot take focus get
        ' LockedForeColor, and all others get UnLockedForecolor. RowId must be a valid row of the
        ' active sheet.
        Dim sv As SheetView
        Try
            ' Isnotneed = True makes the call a no-op, leaving the existing colours as they are.
            If Isnotneed Then Exit Sub

            'get the sheetview obj
            sv = spreadName.ActiveSheet

            For ColIndex = 0 To sv.ColumnCount - 1
                If (sv.Cells(RowId, ColIndex).Locked = True Or sv.Cells(RowId, ColIndex).CanFocus = False) Then
                    sv.Cells(RowId, ColIndex).ForeColor = LockedForeColor
                Else
                    sv.Cells(RowId, ColIndex).ForeColor = UnLockedForecolor
                End If
            Next

            'reset of sheview object
            sv = Nothing
        Catch ex As Exception
            'Error Logging
            XtraMessageBox.Show(FormatErrorMessage(ex, ErrorMsgFormat.WithSourceLineNumber), MsgHeader, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try

    End Sub
    ''' <summary>
    ''' To get the temp Bill Number for sales
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetTempBillNumber4Sales(ByVal AutoSave As Boolean, ByVal SeriesTransID As Integer, ByVal con As IDbConnection) As Integer
        ' Returns the next bill number for a series: the first column of the first row from the
        ' stored procedure plus one, or 1 when that value is DBNull. AutoSave asks the
        ' temporary-number procedure with this machine's name and the series; manual save passes
        ' the series alone. Example: a stored value of 41 yields 42. An empty result set makes
        ' Rows(0) throw, the error is shown and 0 is returned.
        Dim ds As DataSet
        Dim dt As DataTable
        Dim ParamCollection As New MyParameterCollection
        Try
            If AutoSave = True Then
                ParamCollection.Add(New MyParameter("@sysName", GetComputerName()))
                ParamCollection.Add(New MyParameter("@SeriesTransID", SeriesTransID))
                ds = GetDataSet4SP("dsp_GetTempBillNumber4Sales", ParamCollection, con, Nothing)

            Else
                ParamCollection.Add(New MyParameter("@SeriesTransID", SeriesTransID))
                ds = GetDataSet4SP("dsp_GetBillnumber4ManualSave", ParamCollection, con, Nothing)
            End If
            dt = ds.Tables(0)
            If IsDBNull(dt.Rows(0).Item(0)) Then
                GetTempBillNumber4Sales = 1
            Else
                GetTempBillNumber4Sales = Val(dt.Rows(0).Item(0)) + 1
            End If
        Catch ex As Exception
            'Error Logging
            XtraMessageBox.Show(FormatErrorMessage(ex, ErrorMsgFormat.WithSourceLineNumber), MsgHeader, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Function
    ''' <summary>
    ''' To display Mymenus 
    ''' </summary>
    ''' <param name="RoleID"></param>
    ''' <param name="MenuEventHashTable"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function MyMenus(ByVal RoleID As Integer, ByVal MenuEventHashTable As Hashtable) As MainMenu
        ' Builds the main menu for a role. GetMenuPermission gives a comma-separated list of
        ' permitted menu IDs, and for each one GetMenuParents gives a chain of IDs. That chain is
        ' reversed and walked level by level, reusing a child with the same caption or creating
        ' one. Captions come from menuHashTable and click handlers from MenuEventHashTable, keyed
        ' by caption.
        Dim Menu As New MainMenu
        Dim m As MenuItem
        Dim MenuItems As MenuItem()
        Dim MenuArray As String()
        Dim ParMenuIdsArray As String()
        Dim MenuText As String
        Dim bExists As Boolean
        Dim Mname As MenuItem
        Dim iconnection As System.Data.IDbConnection
        Dim i, j As Integer
        Dim z As Integer
        Dim ObjParHT As Hashtable
        Dim ObjCopyOfMHT As Hashtable
        Dim StrList As String
        Dim StrPar As String

        m = New MenuItem("RootMenu")
        iconnection = GetConnection()
        ' The connection is opened before the Try, so a failure to open reaches the caller; once
        ' inside, both the normal and the error path close it.
        iconnection.Open()
        Try
            ObjParHT = menuHashTable()
            ObjCopyOfMHT = MenuEventHashTable
            StrList = GetMenuPermission(RoleID)
            ' CInt on each entry needs the permission list to hold only numeric IDs; an empty list
            ' or blank entry throws, ending in the catch with Nothing returned.
            MenuArray = StrList.Split(",")

            Mname = m
            For i = 0 To MenuArray.Length - 1
                StrPar = GetMenuParents(CInt(MenuArray(i)), iconnection)

                ParMenuIdsArray = StrPar.Split(",")
                ' After reversal, index 0 is attached directly under the RootMenu item and each
                ' later index under the item chosen for the one before it.
                Array.Reverse(ParMenuIdsArray)
                For j = 0 To ParMenuIdsArray.Length - 1
                    MenuText = CStr(ObjParHT(CInt(ParMenuIdsArray(j))))
                    If j = 0 Then
                        Mname = m
                    End If
                    For z = 0 To Mname.MenuItems.Count - 1
                        ' Separators ("-") never match, so each separator in a chain is added
                        ' again rather than reused.
                        If Mname.MenuItems(z).Text = MenuText And MenuText <> "-" Then
                            bExists = True
                            Exit For
                        Else
                            bExists = False
                        End If
                    Next z
                    ' On a match, z still indexes the matched child because Exit For leaves the
                    ' counter there.
                    If bExists = True Then
                        Mname = Mname.MenuItems(z)
                        bExists = False
                    Else
                        ' An ID with no caption adds nothing and keeps Mname where it is, so the
                        ' next ID in the chain attaches to the current parent.
                        If ObjParHT.Contains(CInt(ParMenuIdsArray(j))) Then
                            ' Without a handler, a top-level (j = 0) item becomes a plain MenuItem
                            ' and a deeper one a MyMenuItem; a caption found in MenuEventHashTable
                            ' gets a MyMenuItem built with that handler.
                            If ObjCopyOfMHT(CStr(ObjParHT(CInt(ParMenuIdsArray(j))))) Is Nothing Then
                                If j = 0 Then
                                    Mname.MenuItems.Add(CStr(ObjParHT(CInt(ParMenuIdsArray(j)))))
                                Else
                                    Mname.MenuItems.Add(New MyMenuItem(CStr(ObjParHT(CInt(ParMenuIdsArray(j))))))
                                End If
                            Else
                                Mname.MenuItems.Add(New MyMenuItem(CStr(ObjParHT(CInt(ParMenuIdsArray(j)))), ObjCopyOfMHT(CStr(ObjParHT(CInt(ParMenuIdsArray(j)))))))
                            End If
                            ' A search loop that found no match leaves z equal to the former child
                            ' count, which is the index of the child just appended, so the walk
                            ' descends into it. Example: a parent with 3 children ends the loop at
                            ' z = 3, and the new child sits at index 3.
                            Mname = Mname.MenuItems(z)
                        End If
                    End If

                Next j
            Next i
            ' Top-level items are copied to an array first because adding a MenuItem to Menu
            ' detaches it from m, which would shift m's indices mid-loop. ReDim gives Count + 1
            ' slots, and the last one stays Nothing and unused.
            ReDim MenuItems(m.MenuItems.Count)
            For i = 0 To m.MenuItems.Count - 1
                MenuItems(i) = m.MenuItems(i)
            Next
            For i = 0 To m.MenuItems.Count - 1
                Menu.MenuItems.Add(MenuItems(i))
            Next
            iconnection.Close()
            MyMenus = Menu
        Catch ex As Exception
            ' On any failure the connection is closed, the message shown and the function returns
            ' Nothing, so the caller gets no menu.
            iconnection.Close()
            'Error Logging
            XtraMessageBox.Show(FormatErrorMessage(ex, ErrorMsgFormat.WithSourceLineNumber), MsgHeader, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try

    End Function

    ''' <summary>
    ''' Maps each MenuID to its Caption for rows with moduleid 0, serving as the caption lookup for
    ''' MyMenus. Hashtable.Add throws on a repeated MenuID and CStr throws on a null caption; either
    ''' ends in the message box with Nothing returned.
    ''' </summary>
    Public Shared Function menuHashTable() As Hashtable
        Dim objMenuHT As New Hashtable
        Dim ds4Menu As New DataSet

        Try
            ds4Menu = GetDataSet4Query("Select MenuID,Caption from MenuPermission4Roles where moduleid=0", Nothing)
            Dim i As Integer
            For i = 0 To ds4Menu.Tables(0).Rows.Count - 1
                objMenuHT.Add(CInt(ds4Menu.Tables(0).Rows(i)("MenuID")), CStr(ds4Menu.Tables(0).Rows(i)("Caption")))
            Next i
            menuHashTable = objMenuHT
        Catch ex As Exception
            'Error Logging
            XtraMessageBox.Show(FormatErrorMessage(ex, ErrorMsgFormat.WithSourceLineNumber), MsgHeader, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Function

#End Region
    '**************  End: Common methods usage         **************
End Class
