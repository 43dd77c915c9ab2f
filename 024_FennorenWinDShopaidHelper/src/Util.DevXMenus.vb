' Shared helpers on Util restore a saved spreadsheet layout, register files dropped into a staging
' folder, and build a DevExpress bar menu for a role. GetReportSpreadSettingNew reads one
' ReportDisplaySetting row, then reorders, sizes, locks and hides FarPoint columns by matching the
' saved labels case-insensitively. MyMenusDevX loads menu metadata into hashtables and takes the
' role's permitted menu ids. For each id it walks the parent chain from the root down, creating or
' reusing bar items so a parent exists before its children are linked under it. It finishes by
' wiring click handlers by caption and hiding tagged items whose menu id has no matching item.
Imports System.IO
Imports System.text.RegularExpressions
Imports DevExpress.XtraEditors
Imports MSXML2
Imports Fennoren.DShopaid
Imports Fennoren.DShopaid.Data4Sql
Imports Fennoren.DShopaid.Helper
Imports Fennoren.DShopaid.Inventory
Imports Fennoren.Win.DShopaid.PrintSettings
Imports System.Windows.Forms

Partial Public Class Util
#Region "Excel Reports"

#Region "GetReportSpreadSettings -Getting spread settings for the specified report"
    ''' <summary>
    ''' Returns True only when a matching setting row was found and applied; a missing row or any
    ''' other exception returns False and leaves the grid as far as it got.
    ''' </summary>
    Public Shared Function GetReportSpreadSettingNew(ByVal reportid As Integer, ByVal displayname As String, ByVal reportmode As String, _
      ByVal spreadControl As FarPoint.Win.Spread.FpSpread, ByVal con As IDbConnection) As Boolean
        ' Applying the ReportSpreadSetting if any config is there
        Dim arrW As Object ' colum widths 
        Dim arrI As Object ' colum Indexes
        Dim arrL As Object ' LockedColumns
        Dim arrH As Object ' Show/hide the Columns
        Dim sfilter As String
        Dim headerfound As Boolean
        Dim headernotfound As Boolean
        Try
            ' A non-empty display name picks that named layout; an empty one falls back to the row
            ' flagged setasdefault for this report, spread and mode. Single quotes are doubled so
            ' names containing an apostrophe stay valid SQL literals.
            If displayname <> "" Then
                sfilter = "reportid=" & reportid & " and SpreadName = '" & Replace(spreadControl.Name, "'", "''") & "' and reportmode='" & Replace(reportmode, "'", "''") & "' and displayname='" & Replace(displayname, "'", "''") & "'"
            Else
                sfilter = "reportid=" & reportid & " and SpreadName = '" & Replace(spreadControl.Name, "'", "''") & "' and reportmode='" & Replace(reportmode, "'", "''") & "' and setasdefault=1"
            End If


            Try
                ' The four settings are pipe-separated lists aligned by position, so entry j of
                ' each describes the column whose label is entry j of ColumnIndexes.
                Dim rdsSearch As New ReportDisplaySetting(sfilter, con, Nothing, False)
                arrW = Split(rdsSearch.ColumnWidth, "|")
                arrI = Split(rdsSearch.ColumnIndexes, "|")
                arrL = Split(rdsSearch.LockedColumn, "|")
                arrH = Split(rdsSearch.VisibleColumn, "|")
                Dim hashHeaderIndex As New Hashtable


                With spreadControl.ActiveSheet
                    ' The table is keyed by upper-cased column labels, which is why every lookup
                    ' below passes the label through UCase.
                    LoadHeaderDetailsinHashTable(hashHeaderIndex, spreadControl)

                    With spreadControl.ActiveSheet
                        For i As Integer = 0 To .Columns.Count - 1
                            headerfound = False
                            For j As Integer = 0 To UBound(arrI)
                                If UCase(.Columns(i).Label) = UCase(arrI(j)) Then
                                    headerfound = True
                                    Exit For
                                End If
                            Next
                            If Not headerfound Then
                                headernotfound = True
                                Exit For
                            End If
                        Next
                    End With
                    If headernotfound Then

                    End If

                    ' Rearanging Columns
                    Dim moveindex As Integer = 0
                    ' Saved labels are moved in order to positions 0, 1, 2 and so on, so columns
                    ' absent from the saved list end up after them. With grid A,B,C and saved
                    ' "C|A", C moves to 0 giving C,A,B, then A is already at 1, so the result is
                    ' C,A,B.
                    For j = 0 To UBound(arrI)

                        ' The table is rebuilt on every pass because each MoveColumn shifts the
                        ' indexes of the other columns, and a stale index would move the wrong
                        ' column.
                        LoadHeaderDetailsinHashTable(hashHeaderIndex, spreadControl)

                        If hashHeaderIndex.Contains(UCase(arrI(j))) Then
                            Dim columnindex As Short = GetHeaderIndex(arrI(j), hashHeaderIndex)
                            ' moveindex advances only for labels found in the grid, so unknown
                            ' saved labels leave no gap.
                            .MoveColumn(columnindex, moveindex, True)
                            moveindex = moveindex + 1
                        End If
                    Next

                    ' Widths, locks and visibility are applied by position after the reorder, so
                    ' entry j of each list goes to the position its column was moved to, and
                    ' entries for saved labels missing from the grid are skipped. The
                    ' width, locked and visible lists must have at least as many entries as the
                    ' index list.
                    moveindex = 0
                    For j = 0 To UBound(arrI)
                        If Not hashHeaderIndex.Contains(UCase(arrI(j))) Then Continue For
                        ' Val turns an empty or non-numeric entry into width 0.
                        .Columns(moveindex).Width = Val(arrW(j))
                        ' Only the exact text "0" unlocks; any other value, including an empty
                        ' entry, locks the column.
                        If arrL(j) = "0" Then
                            .Columns(moveindex).Locked = False
                        Else
                            .Columns(moveindex).Locked = True
                        End If
                        If arrH(j) = "0" Then
                            .Columns(moveindex).Visible = False
                        Else
                            ' A "0" always hides, but any other value shows the column only if it
                            ' is resizable; non-resizable columns keep their current visibility.
                            If .Columns(moveindex).Resizable Then
                                .Columns(moveindex).Visible = True
                            End If

                        End If
                        moveindex = moveindex + 1

                    Next

                End With
                Return True
            Catch eNotfound As ReportDisplaySettingNotFoundException
                Return False 'no config data there
            End Try

        Catch e As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Any failure stops the loop and shows the error, so files already handled stay copied and
    ''' deleted while the rest stay in SysFiles.
    ''' </summary>
    Public Shared Sub RegisterFiles()
        Dim AllGood As Boolean
        AllGood = True
        Try
            Dim sCurDir As String
            sCurDir = Environment.CurrentDirectory
            ' Paths are built from the process's current directory, not the executable's folder,
            ' so the result depends on where the process was started.
            If Directory.Exists(sCurDir & "\SysFiles") Then
                Dim dirInfo As New DirectoryInfo(sCurDir & "\SysFiles")
                Dim aryFi As IO.FileInfo() = dirInfo.GetFiles()
                Dim fi As IO.FileInfo
                For Each fi In aryFi
                    ' Each file is copied up one level, overwriting any existing copy, and
                    ' registered from there; the staged copy is then deleted.
                    File.Copy(fi.FullName, sCurDir & "\" & fi.Name, True)
                    ' Shell is called with Wait False, so registrations may still be running when
                    ' the loop and this method finish.
                    Shell("Regsvr32 /s """ & sCurDir & "\" & fi.Name & """", AppWinStyle.MinimizedNoFocus, False)
                    File.Delete(fi.FullName)
                Next
                dirInfo = Nothing
                ' The non-recursive delete succeeds only if the folder is empty; a subfolder left
                ' inside makes it throw and the error box is shown.
                Directory.Delete(sCurDir & "\SysFiles")
            End If
        Catch ex As Exception
            XtraMessageBox.Show(Util.FormatErrorMessage(ex, ErrorMsgFormat.Detailed), MsgHeader, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try

    End Sub

#End Region

#End Region

#Region "Dev Express Bar function"
#Region "MyRerodsDevX -  In building Dev Express bars"

#Region "MyMenusDevX(browse MenuTable)-IN Building Dev Express bars "
    ''' <summary>
    ''' Builds the menu into MenuManager in place; errors are shown in a message box rather than
    ''' thrown, so a failure can leave a partly built menu.
    ''' </summary>
    Public Shared Sub MyMenusDevX(ByVal RoleID As Integer, _
             ByVal MenuEventHashTable As Hashtable, _
             ByRef MenuManager As DevExpress.XtraBars.BarManager)


        Dim MenuEventParentChildHashTable As Hashtable 'setting event parent and child
        Dim MenuParentChilditemname As Hashtable 'adding new parent and child item name

        ' Filled by menuHashTable and keyed by menu id: hashMenuid gives a value of 1 for
        ' top-level entries, hashGroupBy marks entries built as submenus, and a True in
        ' hashMenuVisibility makes an entry be skipped.
        Dim hashMenuid As New Hashtable
        Dim hashGroupBy As New Hashtable
        MenuParentChilditemname = New Hashtable
        Dim hashShortKeys As New Hashtable

        Dim hashMenuVisibility As New Hashtable
        ' separator seen, next added item begins a group
        Dim beginGroupFlag As Boolean

        Dim RootMenu As New System.Windows.Forms.MainMenu
        Dim currentMenuitem As System.Windows.Forms.MenuItem
        Dim ParentMenuitem As New DevExpress.XtraBars.BarSubItem
        ' The placeholder root is the starting parent until a chain's first ancestor is found; it
        ' is added to Items but not to MainMenu.
        ParentMenuitem.Id = -1
        ParentMenuitem.Caption = "RootMenu"
        MenuManager.Items.Add(ParentMenuitem)

        Dim cn As IDbConnection
        cn = GetConnection()
        cn.Open()
        Try
            Dim menuitemName, Parents As String

            ' Populating hlper hashobjects
            menuHashTable(MenuParentChilditemname, hashMenuid, hashGroupBy, _
            hashShortKeys, hashMenuVisibility)

            MenuEventParentChildHashTable = MenuEventHashTable
            Dim allMenus() As String
            ' Assign permission for the RoleID
            Dim sMenus As String = GetMenuPermission(RoleID)
            ' The permission string is a comma-separated list of menu ids; CInt below throws on
            ' any non-numeric entry, which aborts the build.
            allMenus = sMenus.Split(",")

            'Removing existing menu added in Shopaid report manager
            For index As Integer = 1 To LastMenuId
                If Int32.TryParse(index, 0) Then
                    ' Clears items left from an earlier build so rebuilding for another role does
                    ' not duplicate them; the item named BarBtnLastSync is kept.
                    If MenuManager.Items.FindById(index) IsNot Nothing Then
                        If Not MenuManager.Items.FindById(index).Name = "BarBtnLastSync" Then
                            MenuManager.Items.Remove(MenuManager.Items.FindById(index))
                        End If
                    End If
                End If
            Next

            MYREPORT_ROOTID = Util.GetMyReportsGetRootId

            ' Walk through all the menuids and add menus to the RootMenu
            For itemIndex As Integer = 0 To allMenus.Length - 1
                Dim menuid As Integer = CInt(allMenus(itemIndex))
                Dim repMenuLevel As Integer

                ' The report subtree is built by MyMenusDevX4MyReports. Setting itemIndex changes
                ' the For counter, so the loop resumes after position repMenuLevel + 1. With
                ' repMenuLevel 3, processing continues with allMenus(4).
                If menuid = MYREPORT_ROOTID Then
                    'changes 8.0.6
                    Util.MyMenusDevX4MyReports(RoleID, MenuEventHashTable, MenuManager, ParentMenuitem)
                    repMenuLevel = GetMaxMyReportMenuLevel(MYREPORT_ROOTID)
                    If CInt(allMenus(allMenus.Length - 1)) > repMenuLevel And (allMenus.Length - 1) > repMenuLevel Then
                        itemIndex = repMenuLevel + 1
                        menuid = CInt(allMenus(itemIndex))
                    End If
                    'End changes 8.0.6
                End If

                ' Parents arrive leaf-first, so reversing puts the root ancestor at index 0 and
                ' each item is handled after its parent.
                Parents = GetMenuParents(menuid, cn)
                Dim actualMenus() = Parents.Split(",")
                Array.Reverse(actualMenus)

                For index As Integer = 0 To actualMenus.Length - 1
                    menuitemName = MenuParentChilditemname.Item(CInt(actualMenus(index)))
                    ' flag has no initializer, so VB keeps its value between iterations; every
                    ' path that sets it resets it to False.
                    Dim flag As Boolean
                    If MenuManager.Items.FindById(CInt(actualMenus(index))) IsNot Nothing Then

                        flag = True
                    End If
                    If flag Then

                        ' An existing item whose entry is True in hashMenuVisibility is skipped
                        ' and does not become the parent for later links in this chain.
                        If hashMenuVisibility.Item(CInt(actualMenus(index))) Then
                            flag = False
                            Continue For
                        End If

                        ' If the existing item is a button rather than a submenu, the cast throws
                        ' and ParentMenuitem keeps its previous value.
                        Try
                            ParentMenuitem = CType(MenuManager.Items.FindById(CInt(actualMenus(index))), DevExpress.XtraBars.BarSubItem)
                        Catch ex As Exception
                        End Try

                        flag = False

                    ElseIf MenuParentChilditemname.Contains(CInt(actualMenus(index))) Then

                        ' A "-" entry creates no item; it only marks the next item added under a
                        ' parent to start a new group.
                        If menuitemName.Trim = "-" Then
                            ' Adding a seperator
                            beginGroupFlag = True
                            Continue For
                        ElseIf hashGroupBy(CInt(actualMenus(index))) = True And hashMenuVisibility(CInt(actualMenus(index))) = False Then

                            ' Only entries with group-by set and a visibility value of False
                            ' become submenus; every other entry becomes a button.
                            Dim subitem As New DevExpress.XtraBars.BarSubItem

                            subitem.Caption = MenuParentChilditemname.Item(CInt(actualMenus(index)))
                            subitem.Id = CInt(actualMenus(index))
                            If Not MenuFont Is Nothing Then
                                subitem.OwnFont = MenuFont
                                subitem.UseOwnFont = True
                            End If
                            ' Click handlers are looked up by caption, so two menus with the same
                            ' caption share one handler.
                            If Not MenuEventParentChildHashTable(MenuParentChilditemname.Item(CInt(actualMenus(index)))) Is Nothing Then

                                AddHandler subitem.ItemClick, MenuEventParentChildHashTable(MenuParentChilditemname.Item(CInt(actualMenus(index))))
                            End If

                            ' attaching short keys
                            If Not Convert.ToString(hashShortKeys(CInt(actualMenus(index)))) Is String.Empty Then
                                ' The stored key text must name a System.Windows.Forms.Shortcut
                                ' member; an unknown name makes Enum.Parse throw and the outer
                                ' handler ends the whole build.
                                subitem.ShortCut = [Enum].Parse(GetType(Shortcut), Convert.ToString(hashShortKeys(CInt(actualMenus(index)))))
                            End If

                            MenuManager.Items.Add(subitem)
                            ' Top-level entries go on the main bar, where beginGroupFlag is not
                            ' consumed and stays pending for the next nested item.
                            If hashMenuid(CInt(actualMenus(index))) = 1 Then
                                MenuManager.MainMenu.AddItem(subitem)
                            Else

                                ParentMenuitem.AddItem(subitem)

                                If beginGroupFlag Then
                                    ParentMenuitem.ItemLinks(ParentMenuitem.ItemLinks.Count - 1).BeginGroup = True
                                    beginGroupFlag = False
                                End If

                            End If
                        Else

                            ' Buttons are added to Items before their parent is checked, so a
                            ' button skipped below still exists in Items without a link.
                            Dim barbtn As New DevExpress.XtraBars.BarButtonItem

                            barbtn.Caption = MenuParentChilditemname.Item(CInt(actualMenus(index)))

                            'If parentchilditem is alternate or group by set button style to border to see if it is
                            'an actual alternate or grpby which is added in barsubitem or just another barbutton
                            barbtn.Border = DevExpress.XtraEditors.Controls.BorderStyles.Default

                            barbtn.Id = CInt(actualMenus(index))
                            If Not MenuFont Is Nothing Then
                                barbtn.OwnFont = MenuFont
                                barbtn.UseOwnFont = True
                            End If


                            If Not MenuEventParentChildHashTable(MenuParentChilditemname.Item(CInt(actualMenus(index)))) Is Nothing Then

                                AddHandler barbtn.ItemClick, MenuEventParentChildHashTable(MenuParentChilditemname.Item(CInt(actualMenus(index))))
                            End If

                            'attaching shortkeys 
                            If Not Convert.ToString(hashShortKeys(CInt(actualMenus(index)))) Is String.Empty Then
                                barbtn.ShortCut = [Enum].Parse(GetType(Shortcut), Convert.ToString(hashShortKeys(CInt(actualMenus(index)))))

                            End If
                            MenuManager.Items.Add(barbtn)

                            If hashMenuid(CInt(actualMenus(index))) = 1 Then
                                MenuManager.MainMenu.AddItem(barbtn)
                            Else

                                'To resolve the forms which are not loading because the menu structure in the menu table is wrongly set.
                                ' If the try block fails the control will get transferred to catch block and the 
                                ' The form won't get opened

                                Try
                                    ' If the current parent is not the previous ancestor in the
                                    ' chain, it is re-resolved from that ancestor; when that
                                    ' ancestor is hidden, the button is left unlinked.
                                    If index > 0 Then
                                        'if itemindex is 0 then the item will handled by the above if block
                                        If ParentMenuitem.Id <> actualMenus(index - 1) Then
                                            If hashMenuVisibility(CInt(actualMenus(index - 1))) Then
                                                Continue For
                                            Else
                                                ParentMenuitem = CType(MenuManager.Items.FindById(CInt(actualMenus(index - 1))), DevExpress.XtraBars.BarSubItem)
                                            End If
                                        End If
                                    End If
                                Catch ex As Exception

                                End Try

                                ' A failed link, for example when ParentMenuitem is not a submenu,
                                ' is ignored, so only that button is missing from the menu.
                                Try
                                    ParentMenuitem.AddItem(barbtn)
                                Catch ex As Exception
                                    Dim i1 As Integer = 0
                                End Try

                                ' The group mark goes on the link just added, which is the last
                                ' one in the parent's ItemLinks.
                                If beginGroupFlag Then
                                    ParentMenuitem.ItemLinks(ParentMenuitem.ItemLinks.Count - 1).BeginGroup = True
                                    beginGroupFlag = False
                                End If

                            End If

                        End If

                    End If
                    ' Once the root ancestor exists, it becomes the parent, so each chain starts
                    ' from its own root rather than from the last parent of the previous chain.
                    If index = 0 Then
                        If MenuManager.Items.FindById(CInt(actualMenus(index))) IsNot Nothing Then
                            ParentMenuitem = CType(MenuManager.Items.FindById(CInt(actualMenus(index))), DevExpress.XtraBars.BarSubItem)
                        End If
                    End If
                Next

            Next

            ' Visibility is reset for every item first, then narrowed: items tagged with an id
            ' that has no matching item, or with a non-numeric tag, are hidden, and items with no
            ' tag stay visible.
            For Each mnu As DevExpress.XtraBars.BarItem In MenuManager.Items
                mnu.Visibility = DevExpress.XtraBars.BarItemVisibility.Always

                If Int32.TryParse(CType(mnu.Tag, String), 0) Then
                    Dim id As Integer = Convert.ToInt32(mnu.Tag)

                    If id = -1 Then
                        'menu not in privilege
                        Continue For
                    End If
                    ' The handler comes from the caption of the item found by id, not from this
                    ' item's own caption.
                    If Not MenuManager.Items.FindById(id) Is Nothing Then
                        AddHandler mnu.ItemClick, MenuEventHashTable.Item(MenuManager.Items.FindById(id).Caption)
                    Else
                        If Not mnu.Tag Is Nothing Then
                            mnu.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
                        End If
                    End If
                Else
                    If Not mnu.Tag Is Nothing Then
                        mnu.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
                    End If
                End If
            Next


        Catch ex As Exception
            XtraMessageBox.Show(Util.FormatErrorMessage(ex, ErrorMsgFormat.Detailed), MsgHeader, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Finally
            ' The connection opened before the Try is disposed whether or not the build succeeded.
            cn.Dispose()
        End Try
    End Sub
#End Region
#End Region
#End Region


End Class
