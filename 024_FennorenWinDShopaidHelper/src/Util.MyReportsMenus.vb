' Builds a DevExpress bar menu of report entries for a role from stored-procedure data, and
' answers a single menu permission query. menuHashTable4MyReport fills per-id lookup tables,
' GetMenuLevel1ForMyReport seeds the shared Hash_MyReport table, and GetMenuPermission4MyReport
' supplies the permitted ids. MyMenusDevX4MyReports then walks each permitted id's ancestor chain
' to create sub-menus and buttons, and finally wires click handlers by caption. Hash_MyReport and
' LastMenuId are shared static state, and Hash_MyReport must be recreated and seeded before
' IsMenuExistInMyReport is used. Errors inside each routine's Try block are shown in a message box
' and swallowed, so callers get default values.
Imports MSXML2
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports System.Management
Imports DevExpress.XtraBars
Imports System.Windows.Forms
Imports DevExpress.XtraEditors
Imports System.Text.RegularExpressions
Imports System.Drawing
Imports System.Data.DataSet
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.Model
Imports FarPoint
Imports WS.Data.Agent
Imports Fennoren.Win.DShopaid.PrintSettings
Imports System.IO.Ports
Imports Fennoren

Partial Public Class Util

#Region " Declararation "

#End Region

#Region "Menu Population"

    ''' <summary>
    ''' Builds the report menu into MenuManager by walking, for each permitted id, its ancestor
    ''' chain element by element. Each entry is placed on the main bar when its level is 1 and
    ''' otherwise added under whatever sub-menu mItem currently points to. mItem is both the
    ''' starting parent and, by reference, the last parent used.
    ''' </summary>
    Public Shared Sub MyMenusDevX4MyReports(ByVal RoleID As Integer, ByVal MenuEventHashTable As Hashtable, ByRef MenuManager As BarManager, ByRef mItem As BarSubItem)

        '- Description: Populating MenuManager for MyReports
        '- Created Date: 20.09.07
        '- Parameters: 
        '- RoleID
        '- MenuEventHashTable
        '- MenuManager - Pass by reference
        Dim DidNotAdd As Boolean
        ' Every lookup table is filled by menuHashTable4MyReport and keyed by MenuID: hMenu holds
        ' captions, while hHasChild and IsMaster decide whether an entry becomes a sub-menu or a
        ' button.
        Dim Conx As IDbConnection, hHasChild As New Hashtable
        Dim hMenu As New Hashtable
        Dim MenuFound As Boolean
        Dim HMenuEvent As Hashtable
        Dim hMenuLevel As New Hashtable
        Dim hSortcut As New Hashtable
        Dim IsMaster As New Hashtable
        Dim i, j As Integer
        Dim mStr As String = ""
        Dim mItem1 As MenuItem
        Dim mItem2 As MenuItem
        Dim FiedCon As MainMenu = New MainMenu
        ' The connection is opened before the Try, so a failure to open is not shown in the
        ' message box. Once inside the Try, Finally disposes it, including on the early exit
        ' below.
        Conx = GetConnection()
        Conx.Open()
        Dim MyMenus() As String, mMenus() As String
        Dim Msg As String
        Try
            menuHashTable4MyReport(hMenu, hMenuLevel, hHasChild, hSortcut, IsMaster, RoleID) ''Important
            HMenuEvent = MenuEventHashTable
            ' Hash_MyReport is recreated on every call and seeded with the root entry before the
            ' level-one entries are added, because GetMenuLevel1ForMyReport writes into it and
            ' needs it to exist.
            Hash_MyReport = New Hashtable
            Hash_MyReport.Add(MYREPORT_ROOTID, "&My Report")
            GetMenuLevel1ForMyReport(MYREPORT_ROOTID)
            'READING FROM HASHTABLE to GENERATE MyReports DropDown List (Hash_MyReport)

            mStr = GetMenuPermission4MyReport(RoleID)
            ' A role with no permitted ids gets no menu, and Finally still disposes the
            ' connection. A failed permission lookup returns Nothing, which Trim also turns into
            ' an empty string.
            If Trim(mStr) = "" Then Exit Sub

            ' The root id goes first, so the root's chain is handled before any permitted entry.
            ' Example: "12,40" becomes the root id followed by ",12,40".
            mStr = MYREPORT_ROOTID & "," & mStr  ''Adding A rooId of MyReports

            MyMenus = mStr.Split(","c)
            For i = 0 To MyMenus.Length - 1
                Dim Itemid As Integer
                ''------------------Starts 1st FOR Statement---------------------------------
                'GET Complete Parent MenuId- Menu order
                Itemid = CInt(MyMenus(i))
                Dim ParentIdString As String
                ' The parent string is comma separated, and reversing it makes index 0 the id the
                ' string listed last. Example: "40,12,5" is walked as 5, 12, 40.
                ParentIdString = Util.GetMenuParents4MyReport(Itemid, Conx, RoleID) ' this gives the parents id
                mMenus = ParentIdString.Split(","c)
                Array.Reverse(mMenus)

                For j = 0 To mMenus.Length - 1
                    Dim mCaption As String = CStr(hMenu(CInt(mMenus(j))))
                    ' An item counts as found only if it is already in MenuManager and already
                    ' registered in Hash_MyReport. IsMenuExistInMyReport registers it when
                    ' missing, so on that first visit it falls through to the building branch.
                    If Not MenuManager.Items.FindById(CType(mMenus(j), Integer)) Is Nothing Then
                        MenuFound = True
                        If Not IsMenuExistInMyReport(Hash_MyReport, CInt(mMenus(j)), mCaption) Then MenuFound = False
                    End If

                    If MenuFound Then 'case where there are caption for MyReports 
                        ' An already present master is skipped. The button branch below also does
                        ' not link a child whose preceding chain element is a master, so masters
                        ' show no children that way.
                        If CBool(IsMaster(CInt(mMenus(j)))) Then MenuFound = False : Continue For ''if Master then subsequently will not show child records
                        ' Revisiting an existing entry makes it the current parent. If that entry
                        ' is a button, the cast fails, the error is swallowed and mItem keeps its
                        ' previous value.
                        Try : mItem = DirectCast(MenuManager.Items.FindById(CType(mMenus(j), Integer)), BarSubItem) : Catch ex As Exception : End Try
                        MenuFound = False
                    Else
                        If hMenu.Contains(CInt(mMenus(j))) Then
                            ' A "-" caption adds nothing itself. It sets DidNotAdd so that the
                            ' next item linked under mItem starts a new group, which draws the
                            ' separator line.
                            If mCaption.Trim = "-" Then 'Set group for Sep line
                                DidNotAdd = True
                                Continue For
                            ElseIf CBool(hHasChild(CInt(mMenus(j))) = True) And CBool(IsMaster(CInt(mMenus(j))) = False) Then
                                Dim Items As BarSubItem
                                Items = New BarSubItem
                                Items.Caption = CStr(hMenu(CInt(mMenus(j))))
                                Items.Id = CType(mMenus(j), Integer)
                                If Not MenuFont Is Nothing Then
                                    Items.OwnFont = MenuFont
                                    Items.UseOwnFont = True
                                End If
                                ' Click handlers are looked up in MenuEventHashTable by caption
                                ' text, not by id. Two entries with the same caption therefore
                                ' share a handler, and a caption with no entry gets none.
                                If Not HMenuEvent(hMenu(CInt(mMenus(j)))) Is Nothing Then AddHandler Items.ItemClick, CType(HMenuEvent(hMenu(CInt(mMenus(j)))), Global.DevExpress.XtraBars.ItemClickEventHandler)
                                ' Null shortcuts were stored as String.Empty by
                                ' menuHashTable4MyReport, so this test skips them. Otherwise the
                                ' stored text is parsed as a Windows Forms Shortcut member name,
                                ' and a name that is not a member throws into the outer Catch.
                                If Not Convert.ToString(hSortcut(CInt(mMenus(j)))) Is String.Empty Then
                                    Items.ShortCut = CType(System.Enum.Parse(GetType(Shortcut), Convert.ToString(hSortcut(CInt(mMenus(j))))), Integer)
                                End If
                                MenuManager.Items.Add(Items)
                                ' Level 1 entries go straight onto the main bar. Deeper ones are
                                ' attached to mItem, so their parent must already have been set
                                ' earlier in the walk.
                                If hMenuLevel(CInt(mMenus(j))) = 1 Then
                                    MenuManager.MainMenu.AddItem(Items)
                                Else
                                    mItem.AddItem(Items)
                                    If DidNotAdd Then
                                        mItem.ItemLinks(mItem.ItemLinks.Count - 1).BeginGroup = True
                                        DidNotAdd = False
                                    End If
                                End If
                            Else 'case when no master exists and last main.

                                Dim Items As BarButtonItem
                                Items = New BarButtonItem
                                Items.Caption = CStr(hMenu(CInt(mMenus(j))))
                                Items.Border = DevExpress.XtraEditors.Controls.BorderStyles.Default
                                Items.Id = CType(mMenus(j), Integer)


                                If Not MenuFont Is Nothing Then
                                    Items.OwnFont = MenuFont
                                    Items.UseOwnFont = True
                                End If

                                If Not HMenuEvent(hMenu(CInt(mMenus(j)))) Is Nothing Then AddHandler Items.ItemClick, CType(HMenuEvent(hMenu(CInt(mMenus(j)))), Global.DevExpress.XtraBars.ItemClickEventHandler)
                                If Not Convert.ToString(hSortcut(CInt(mMenus(j)))) Is String.Empty Then
                                    Items.ShortCut = CType(System.Enum.Parse(GetType(Shortcut), Convert.ToString(hSortcut(CInt(mMenus(j))))), Integer)
                                End If
                                MenuManager.Items.Add(Items)
                                If hMenuLevel(CInt(mMenus(j))) = 1 Then

                                    MenuManager.MainMenu.AddItem(Items)
                                Else
                                    ' When the previous chain element is a master and is not the
                                    ' current parent, the button stays registered in
                                    ' MenuManager.Items but is not linked into any menu.
                                    If j > 0 Then
                                        If mItem.Id <> mMenus(j - 1) Then
                                            If CBool(IsMaster(CInt(mMenus(j - 1)))) Then
                                                Continue For
                                            End If
                                        End If
                                    End If
                                    ' Errors when linking the button under mItem, for example when
                                    ' mItem is still Nothing, are swallowed so that the remaining
                                    ' entries are still built.
                                    Try
                                        mItem.AddItem(Items)
                                    Catch ex As Exception

                                    End Try
                                    If DidNotAdd Then
                                        mItem.ItemLinks(mItem.ItemLinks.Count - 1).BeginGroup = True
                                        DidNotAdd = False
                                    End If
                                End If
                            End If
                        End If
                    End If
                    ' Only the first element of each chain resets mItem here. Sub-menus created
                    ' deeper in the same chain replace it only when revisited through the found
                    ' branch above.
                    If j = 0 Then
                        If Not MenuManager.Items.FindById(CType(mMenus(j), Integer)) Is Nothing Then
                            mItem = DirectCast(MenuManager.Items.FindById(CType(mMenus(j), Integer)), BarSubItem) ''Setting mItem as Parent, using the Parent Child Relationship
                        End If
                    End If
                Next j
            Next i

            ' In this second pass every bar item is first made visible. Then each item whose Tag
            ' holds an integer gets the handler registered for the caption of the item with that
            ' id. Example: Tag "42", with item 42 captioned "Sales", attaches the handler stored
            ' under "Sales".
            For Each item As BarItem In MenuManager.Items
                item.Visibility = BarItemVisibility.Always
                Dim MyRepId As Integer
                If Integer.TryParse(item.Tag, MyRepId) Then ''''Checking fro MenuId against the tag by assuming proper menuid(if not same then i may get errors 
                    MyRepId = Convert.ToInt32(item.Tag)
                    ' A Tag of -1 keeps the item visible without attaching a handler.
                    If MyRepId = -1 Then Continue For
                    If Not MenuManager.Items.FindById(CType(MyRepId, Integer)) Is Nothing Then
                        AddHandler item.ItemClick, CType(MenuEventHashTable(MenuManager.Items.FindById(CType(MyRepId, Integer)).Caption), DevExpress.XtraBars.ItemClickEventHandler)
                    Else
                        ' An integer Tag naming an id that is not in MenuManager hides the item.
                        If Not item.Tag Is Nothing Then
                            item.Visibility = BarItemVisibility.Never
                        End If
                    End If
                Else
                    ' A non-integer Tag hides the item. An item whose Tag is Nothing also fails
                    ' TryParse but stays visible.
                    If Not item.Tag Is Nothing Then
                        item.Visibility = BarItemVisibility.Never
                    End If
                End If

            Next

        Catch ex As Exception
            XtraMessageBox.Show(Util.FormatErrorMessage(ex, ErrorMsgFormat.Detailed), MsgHeader, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Finally
            Conx.Dispose()
        End Try
    End Sub
    ''First checking by Using IsMenuExistInMyReport if the Menu item is not present in myreport hashtable adding to the table
    Public Shared Function IsMenuExistInMyReport(ByRef Hash_MyReport As Hashtable, ByVal MId As Integer, ByVal MCap As String) As Boolean
        Try
            Dim bAdded As Boolean = False
            For Each Key As Object In Hash_MyReport.Keys
                If CInt(Key) = MId Then bAdded = True
            Next
            If Not bAdded Then Hash_MyReport.Add(MId, MCap)
            Return bAdded
        Catch ex As Exception
            XtraMessageBox.Show(Util.FormatErrorMessage(ex, ErrorMsgFormat.Detailed), MsgHeader, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Function
    ''' <summary>
    ''' Fills five lookup tables keyed by MenuID from the menupermission4roles rows with moduleid 0,
    ''' and non-administrators get the same rows minus a fixed list of ids. LastMenuId is raised to
    ''' the largest id seen but never lowered.
    ''' </summary>
    Public Shared Sub menuHashTable(ByRef hMenu As Hashtable, ByRef hmenulevel As Hashtable, ByRef hHasChild As Hashtable, ByRef hSortcut As Hashtable, ByRef IsMaster As Hashtable)
        Dim dsMenu As New DataSet
        Try
            '''''Modified for the Menu to be built based on the prev or fresh db 
            '' MenuId 155,156 belongs to ME, 163,164 belongs to VH and 678 fore sc service call 
            If util.IsAdministrator(util.RoleID) Then 'RoleID = 1 then all menus shall be visible
                dsMenu = util.GetDataSet4Query("Select * from menupermission4roles where moduleid=0", Nothing)
            Else 'for non administrators some menus will be invisibles
                dsMenu = util.GetDataSet4Query("Select * from menupermission4roles where moduleid=0 and Menuid not in (25,26,155,156,157,158,159,160,161,162,163,164,678)", Nothing)
            End If

            ' Hashtable.Add throws on a repeated MenuID. A duplicate row therefore stops loading
            ' at that row, shows the message and leaves the tables partly filled.
            For i As Integer = 0 To dsMenu.Tables(0).Rows.Count - 1
                hMenu.Add(CInt(dsMenu.Tables(0).Rows(i)("MenuID")), CStr(dsMenu.Tables(0).Rows(i)("Caption")))
                hmenulevel.Add(CInt(dsMenu.Tables(0).Rows(i)("MenuID")), CInt(dsMenu.Tables(0).Rows(i)("MenuLevel")))
                hHasChild.Add(CInt(dsMenu.Tables(0).Rows(i)("MenuID")), CBool(dsMenu.Tables(0).Rows(i)("HasChild")))
                ' A null Shortcut is stored as String.Empty, so every loaded id has a shortcut
                ' entry for the caller's test.
                If Not dsMenu.Tables(0).Rows(i)("Shortcut") Is DBNull.Value Then
                    hSortcut.Add(CInt(dsMenu.Tables(0).Rows(i)("MenuID")), CStr(dsMenu.Tables(0).Rows(i)("Shortcut")))
                Else
                    hSortcut.Add(CInt(dsMenu.Tables(0).Rows(i)("MenuID")), String.Empty)
                End If
                IsMaster.Add(CInt(dsMenu.Tables(0).Rows(i)("MenuID")), CBool(dsMenu.Tables(0).Rows(i)("IsMaster")))
                If LastMenuId < CInt(dsMenu.Tables(0).Rows(i)("MenuID")) Then
                    LastMenuId = CInt(dsMenu.Tables(0).Rows(i)("MenuID"))
                End If
            Next
        Catch ex As Exception
            XtraMessageBox.Show(Util.FormatErrorMessage(ex, ErrorMsgFormat.Detailed), MsgHeader, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub
    ''Modified table names for MyReport and dropped two extra parameters loginID and Rolename due to modification at database  as sp modified
    Public Shared Sub menuHashTable4MyReport(ByRef hMenu1 As Hashtable, ByRef hmenulevel1 As Hashtable, ByRef hHasChild1 As Hashtable, ByRef hSortcut1 As Hashtable, ByRef IsMaster1 As Hashtable, ByVal Rlid As Integer)


        ' Fills the tables the same way as menuHashTable but from dsp_MyReportsGetMenuIds for the
        ' given role on UserCon. The rows therefore depend on the role passed in rather than on an
        ' administrator check.
        Dim dsMenu As New DataSet

        Try
            Dim Prams As MyParameterCollection
            ''With the changes in the stored procedure removed other values dsp_MyReportsGetMenuIds 5
            Prams = New MyParameterCollection
            Prams.Add(New MyParameter("@RoleId", Rlid))

            dsMenu = New DataSet
            dsMenu = util.GetDataSet4SP("dsp_MyReportsGetMenuIds", Prams, UserCon, Nothing)
            For i As Integer = 0 To dsMenu.Tables(0).Rows.Count - 1
                hMenu1.Add(CInt(dsMenu.Tables(0).Rows(i)("MenuID")), CStr(dsMenu.Tables(0).Rows(i)("Caption")))
                hmenulevel1.Add(CInt(dsMenu.Tables(0).Rows(i)("MenuID")), CInt(dsMenu.Tables(0).Rows(i)("MenuLevel")))
                hHasChild1.Add(CInt(dsMenu.Tables(0).Rows(i)("MenuID")), CBool(dsMenu.Tables(0).Rows(i)("HasChild")))
                If Not dsMenu.Tables(0).Rows(i)("Shortcut") Is DBNull.Value Then
                    hSortcut1.Add(CInt(dsMenu.Tables(0).Rows(i)("MenuID")), CStr(dsMenu.Tables(0).Rows(i)("Shortcut")))
                Else
                    hSortcut1.Add(CInt(dsMenu.Tables(0).Rows(i)("MenuID")), String.Empty)
                End If
                IsMaster1.Add(CInt(dsMenu.Tables(0).Rows(i)("MenuID")), CBool(dsMenu.Tables(0).Rows(i)("IsMaster")))
                If LastMenuId < CInt(dsMenu.Tables(0).Rows(i)("MenuID")) Then
                    LastMenuId = CInt(dsMenu.Tables(0).Rows(i)("MenuID"))
                End If
            Next
        Catch ex As Exception
            XtraMessageBox.Show(Util.FormatErrorMessage(ex, ErrorMsgFormat.Detailed), MsgHeader, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub
    ''' <summary>
    ''' Calls dsp_MyReportsMenuLevel1 in mode 1 and returns the first column of the first row. No
    ''' rows, or an error after the message, yields 0.
    ''' </summary>
    Public Shared Function GetMaxMyReportMenuLevel(ByVal MyReportRootMenuId As Integer) As Integer

        Dim ds As DataSet
        Dim iTemp As Integer = 0

        Try
            Dim Prams As MyParameterCollection
            Prams = New MyParameterCollection
            Prams.Add(New MyParameter("@MyReportRootId", MyReportRootMenuId))
            Prams.Add(New MyParameter("@Mode", 1))
            ds = New DataSet
            ds = util.GetDataSet4SP("dsp_MyReportsMenuLevel1", Prams, Util.UserCon, Nothing)

            If ds.Tables(0).Rows.Count > 0 Then
                iTemp = CInt(ds.Tables(0).Rows(0)(0))
            End If

            Return iTemp
        Catch ex As Exception
            XtraMessageBox.Show(Util.FormatErrorMessage(ex, ErrorMsgFormat.Detailed), MsgHeader, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Function
    ''' <summary>
    ''' Calls dsp_MyReportsMenuLevel1 in mode 0 and adds each row's first column as id and second
    ''' column as caption to Hash_MyReport, which must already exist. An id already present, such as
    ''' the root, throws and stops the remaining rows.
    ''' </summary>
    Public Shared Sub GetMenuLevel1ForMyReport(ByVal MyReportRootMenuId As Integer)

        Dim ds As DataSet

        Try
            Dim Prams As MyParameterCollection
            Prams = New MyParameterCollection
            ''With the new table structure MyReports adding or deleting  values showing the root id for the nested list
            Prams.Add(New MyParameter("@MyReportRootId", MyReportRootMenuId))
            Prams.Add(New MyParameter("@Mode", 0))
            ds = New DataSet
            ds = GetDataSet4SP("dsp_MyReportsMenuLevel1", Prams, UserCon, Nothing)
            If ds.Tables(0).Rows.Count > 0 Then
                For i As Integer = 0 To ds.Tables(0).Rows.Count - 1
                    Hash_MyReport.Add(CInt(ds.Tables(0).Rows(i)(0)), ds.Tables(0).Rows(i)(1))
                Next
            End If
        Catch ex As Exception
            XtraMessageBox.Show(Util.FormatErrorMessage(ex, ErrorMsgFormat.Detailed), MsgHeader, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub
    ''' <summary>
    ''' Returns the first value from dsp_MyReportsGetRootId. With no rows, or after an error, the
    ''' function falls through and returns 0.
    ''' </summary>
    Public Shared Function GetMyReportsGetRootId() As Integer

        Dim ds As DataSet

        Try
            ds = New DataSet
            ds = util.GetDataSet4SP("dsp_MyReportsGetRootId", Nothing, UserCon, Nothing)

            If ds.Tables(0).Rows.Count > 0 Then
                Return CInt(ds.Tables(0).Rows(0)(0))
            End If
        Catch ex As Exception
            XtraMessageBox.Show(Util.FormatErrorMessage(ex, ErrorMsgFormat.Detailed), MsgHeader, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Function
    ''' <summary>
    ''' Returns the procedure's first cell as a comma list with empty entries removed and no
    ''' trailing comma. It returns "" when there are no rows and Nothing after an error.
    ''' </summary>
    Public Shared Function GetMenuPermission4MyReport(ByVal Rlid As Integer) As String

        '- Description: Return Menu Access Permission
        '- Created Date: 20.09.07
        '- Parameters: 
        '- RoleId

        Dim ds As DataSet
        Dim i As Integer
        Dim iTemp As String
        Dim RetVal As String
        Dim temp As Object
        Try
            iTemp = ""

            Dim Prams As MyParameterCollection
            Prams = New MyParameterCollection
            Prams.Add(New MyParameter("@RoleId", Rlid)) 'Rlid user can have one or more roles
            ds = New DataSet
            ds = util.GetDataSet4SP("dsp_MyReportsReplaceSpecialChars", Prams, util.UserCon, Nothing)

            If ds.Tables(0).Rows.Count > 0 Then
                iTemp = CStr(ds.Tables(0).Rows(0)(0))
            End If

            RetVal = ""
            ' Example: "3,,7," splits into "3", "", "7", "". Only the non-empty parts are
            ' appended, giving "3,7,", and the last character is then cut off to give "3,7".
            temp = Split(iTemp, ",")
            For i = 0 To UBound(temp)

                If temp(i) <> "" Then
                    RetVal = RetVal & temp(i) & ","
                End If
            Next
            If Len(RetVal) > 0 Then
                RetVal = Mid(RetVal, 1, Len(RetVal) - 1)
            End If

            Return RetVal
        Catch ex As Exception
            XtraMessageBox.Show(Util.FormatErrorMessage(ex, ErrorMsgFormat.Detailed), MsgHeader, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Function
#End Region

#Region "Permission Rights Setting"

    ''' <summary>
    ''' Asks dsp_MasterPermission whether the shared RoleID may use MenuID and returns the first
    ''' cell as a Boolean. If the result has no rows, Rows(0) throws, the message is shown and False
    ''' is returned.
    ''' </summary>
    Public Shared Function gotPermission(ByVal MenuID As Integer) As Boolean
        Dim ds As DataSet
        Dim Prams As New MyParameterCollection
        Try
            Prams.Add(New MyParameter("@MenuID", MenuID))
            Prams.Add(New MyParameter("@Roleid", RoleID))
            ds = util.GetDataSet4SP("dsp_MasterPermission", Prams, UserCon, Nothing)
            Return CBool(ds.Tables(0).Rows(0)(0))

        Catch ex As Exception
            XtraMessageBox.Show(Util.FormatErrorMessage(ex, ErrorMsgFormat.Detailed), MsgHeader, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Function

#End Region

#Region "BackgroundWorker"

#End Region

End Class 'Util
