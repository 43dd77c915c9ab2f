' Helpers on the shared Util class that read role permission strings, theme IDs and parent-menu
' chains, run Delete, Update and Truncate statements built from caller-supplied SQL text, and walk
' a control tree to apply a font and fixed colours. ApplyTheme loads the ThemeSetting4Controls
' rows for one menu group into the shared DS_ControlTheme and only then calls SetTheme, whose
' GetRowIndex lookups and Button branches read that table, so that order must be kept. SetTheme
' recurses through container controls, passing the same font and spread flag down. The statement
' helpers rethrow errors to the caller, while the lookup functions show errors in a message box
' and then return Nothing.
Imports Fennoren.Win.ShopaidExceptions
Imports System.Data.SqlClient
Imports System.Math
Imports System.Management
Imports System.Net.Mail
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.Model
Imports DevExpress.XtraEditors
Imports FarPoint.Win
Imports NZipLib.Zip
Imports System.Data.OleDb
Imports FarPoint.Excel
Partial Public Class Util

#Region "Apply Theme Function"
    'Get MenuPermission form Roles Table
    Private Shared Function GetMenuPermission(ByVal m_RoleID As Integer) As String
        ' Returns the permission string for a role, trying a stored procedure first and a direct
        ' Roles query second.
        Dim strperms As String
        Dim DS_List As New DataSet
        Dim DS As New DataSet
        Try
            ' Any exception from the stored procedure is caught here and sends control to the
            ' Roles fallback. If the procedure runs but returns no table or no rows, neither
            ' branch returns, and the function yields Nothing without a message.
            Try
                Dim myArray As New MyParameterCollection
                myArray.Add(New MyParameter("@RoleId", m_RoleID))
                DS = New DataSet
                DS = GetDataSet4SP("dsp_MyReportsGrpPermissions", myArray, UserCon, Nothing)
                If DS.Tables.Count > 0 Then
                    If DS.Tables(0).Rows.Count > 0 Then
                        ' The permission string is the first column of the first row the procedure
                        ' returns.
                        strperms = DS.Tables(0).Rows(0).Item(0)
                        Return strperms
                    End If
                End If
            Catch ex As Exception
                ' RoleId is formatted into the query text inside quotes. If this fallback also
                ' throws, for example because no row matches and Rows(0) fails, the outer Catch
                ' handles it.
                DS_List = GetDataSet4Query(String.Format("Select Grouppermissions from Roles where RoleId='{0}'", m_RoleID), Nothing)
                strperms = DS_List.Tables(0).Rows(0)("Grouppermissions")
                Return strperms
            End Try
        Catch ex1 As Exception
            ' No Return follows the message, so the caller receives Nothing after any failure.
            XtraMessageBox.Show(FormatErrorMessage(ex1, ErrorMsgFormat.Detailed), MsgHeader, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
        End Try
    End Function

    'Get driectly ThemeID form Roles Table
    Public Shared Function GetThemeID(ByVal m_RoleID As Integer) As String
        Dim ThemeID As String
        Dim DS_List As New DataSet
        Try
            ' A role with no matching row makes Rows(0) throw, so the result is Nothing after the
            ' message, not an empty string.
            DS_List = GetDataSet4Query(String.Format("Select ThemeID from Roles where RoleId='{0}'", m_RoleID), Nothing)
            ThemeID = DS_List.Tables(0).Rows(0)("ThemeID")
            Return ThemeID
        Catch ex As Exception
            XtraMessageBox.Show(FormatErrorMessage(ex, ErrorMsgFormat.Detailed), MsgHeader, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
        End Try
    End Function

    'To get parent menuIDs
    Public Shared Function GetMenuParents(ByVal MenuId As Int32, ByVal con As IDbConnection) As String
        Dim ReportName As String
        Dim IDbCmd As IDbCommand
        Dim IDBParam As IDbDataParameter
        Dim ParentId As Integer
        ' The chain starts with the menu's own ID, so the result always lists the starting ID
        ' first.
        Dim str As String = MenuId
        Dim drR As DataRow()
        Try
            ' Walks ParentID links in the shared DSMenupermission table. For example, menu 12 with
            ' parent 5, whose own parent is 0, yields "12,5".
            drR = DSMenupermission.Tables(0).Select("MenuID=" & MenuId)
            ParentId = drR(0).Item("ParentID")
            ' The loop ends only when it reaches a ParentID of zero or less, so every chain in the
            ' table must end that way. A MenuID missing from the table makes drR(0) throw and
            ' leads to the message below.
            While ParentId > 0
                str &= "," & ParentId
                drR = DSMenupermission.Tables(0).Select("MenuID=" & ParentId)
                ParentId = drR(0).Item("ParentID")
            End While
            Return str
        Catch ex As Exception
            XtraMessageBox.Show(FormatErrorMessage(ex, ErrorMsgFormat.Detailed), MsgHeader, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
        End Try
    End Function

    'To get parent menuIDs for MyReports
    Public Shared Function GetMenuParents4MyReport(ByVal MenuId As Int32, ByVal con As IDbConnection, ByVal Rld As Int32) As String
        Dim ReportName As String
        Dim IDbCmd As IDbCommand
        Dim IDBParam As IDbDataParameter
        Try
            ' Calls dsp_MyreportsMenu2 on the caller's connection, which must already be open
            ' because ExecuteNonQuery does not open it.
            IDbCmd = GetCommand()

            IDbCmd.Connection = con
            IDbCmd.CommandText = "dsp_MyreportsMenu2"
            IDbCmd.CommandType = CommandType.StoredProcedure
            IDBParam = IDbCmd.CreateParameter
            IDBParam.ParameterName = "@MenuID"
            IDBParam.Value = MenuId
            IDbCmd.Parameters.Add(IDBParam)
            IDBParam = IDbCmd.CreateParameter
            IDBParam.ParameterName = "@RoleId"
            IDBParam.Value = Rld
            IDbCmd.Parameters.Add(IDBParam)
            ' An output string parameter needs an explicit Size. Any result longer than 200
            ' characters is cut to that length by the provider.
            IDBParam = IDbCmd.CreateParameter
            IDBParam.ParameterName = "@Result"
            IDBParam.Size = 200
            IDBParam.Direction = ParameterDirection.Output
            IDbCmd.Parameters.Add(IDBParam)
            IDbCmd.ExecuteNonQuery()
            ' The output value can only be read after ExecuteNonQuery has run.
            Dim str As String = IDbCmd.Parameters("@Result").Value
            Return str
        Catch ex As Exception
            XtraMessageBox.Show(FormatErrorMessage(ex, ErrorMsgFormat.Detailed), MsgHeader, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
        End Try
    End Function

#End Region

    Public Shared Function GetComputerName() As String
        Return System.Environment.MachineName
    End Function
    ''' <summary>
    ''' Builds " Delete from TableName", adding " Where Condition" only when a condition is given.
    ''' With no condition, every row in the table is deleted. Both strings are inserted as written,
    ''' so they must already be valid SQL.
    ''' </summary>
    Public Shared Function Delete(ByVal TableName As String, ByVal TempCon As IDbConnection, Optional ByVal Trans As IDbTransaction = Nothing, Optional ByVal Condition As String = Nothing)
        Dim qry As String
        Dim cmd As IDbCommand
        Try
            qry = " Delete from " & TableName
            If Condition IsNot Nothing Then
                qry += " Where " & Condition
            End If
            cmd = GetCommand()
            With cmd
                .Connection = TempCon
                If Trans IsNot Nothing Then
                    .Transaction = Trans
                End If
                .CommandText = qry
                .CommandType = CommandType.Text
            End With
            ' A CommandTimeout of 0 lets a large delete run for as long as it needs without timing
            ' out.
            cmd.CommandTimeout = 0
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Uses the form "Delete Table &lt;join text&gt; Where ...". For example, TableName "A",
    ''' JoinCondition "from A inner join B on A.Id=B.Id" and Condition "B.Flag=1" give " Delete A
    ''' from A inner join B on A.Id=B.Id Where B.Flag=1".
    ''' </summary>
    Public Shared Function Delete2(ByVal TableName As String, ByVal TempCon As IDbConnection, Optional ByVal Trans As IDbTransaction = Nothing, Optional ByVal Condition As String = Nothing, Optional ByVal JoinCondition As String = Nothing)
        Dim qry As String
        Dim cmd As IDbCommand
        Try
            qry = " Delete " & TableName
            If JoinCondition IsNot Nothing Then
                qry += " " & JoinCondition
            End If
            If Condition IsNot Nothing Then
                qry += " Where " & Condition
            End If
            cmd = GetCommand()
            With cmd
                .Connection = TempCon
                If Trans IsNot Nothing Then
                    .Transaction = Trans
                End If
                .CommandText = qry
                .CommandType = CommandType.Text
            End With
            cmd.CommandTimeout = 0
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Shared Function Truncate(ByVal TableName As String, ByVal TempCon As IDbConnection, Optional ByVal Trans As IDbTransaction = Nothing)
        Try
            Dim cmd As IDbCommand
            ' The command is created as a SqlCommand rather than through GetCommand, so TempCon
            ' must be a SqlConnection or the assignment below throws.
            cmd = New SqlClient.SqlCommand
            cmd.Connection = TempCon
            If Trans IsNot Nothing Then
                cmd.Transaction = Trans
            End If
            cmd.CommandTimeout = 0
            cmd.CommandType = CommandType.Text
            ' The sysobjects check for a user table (type 'U') makes the call do nothing when no
            ' table of that name exists, instead of raising an error.
            cmd.CommandText = "if exists(Select * from sysobjects where type='U' and id=object_id('" & TableName & "')) Truncate table " & TableName
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' The join text goes after the Set list and before Where. For example, "T", "X=1", Joinqry
    ''' "from T join U on T.Id=U.Id" and Condition "U.Y=2" give " Update T Set X=1 from T join U on
    ''' T.Id=U.Id Where U.Y=2". With no condition, every row is updated.
    ''' </summary>
    Public Shared Function Update(ByVal TableName As String, ByVal SetValues As String, ByVal TempCon As IDbConnection, Optional ByVal Trans As IDbTransaction = Nothing, Optional ByVal Condition As String = Nothing, Optional ByVal Joinqry As String = Nothing)
        Dim qry As String
        Dim cmd As IDbCommand
        Try
            qry = " Update " & TableName & " Set " & SetValues
            If Joinqry IsNot Nothing Then
                qry &= " " & Joinqry
            End If
            If Condition IsNot Nothing Then
                qry += " Where " & Condition
            End If
            cmd = GetCommand()
            With cmd
                .Connection = TempCon
                If Trans IsNot Nothing Then
                    .Transaction = Trans
                End If
                .CommandText = qry
                .CommandType = CommandType.Text
                .CommandTimeout = 0
            End With
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            Throw ex
        End Try
    End Function

#Region "Apply Theme Function"
    ' <Summary>
    'This Function Is to read Theme Settings of a control based on Frm.Name and control.Name 
    'Then Set ForeColor,BackColr Propertie of Each control
    'SelectedFont optional parameter used in Setting Font Sytle
    'VisibleCtrlsOnly used in controlls those are Made Visible at designe time no need to this type of control Theme
    'HiddenControlsOnly used in controlls those are Made Hidden at designe time no need to this type of control Theme
    ' </Summary>
    Shared Function ApplyTheme(ByVal frm As Control, ByVal MenuGroupID As Integer, Optional ByVal SelectedFont As Font = Nothing, Optional ByVal VisibleCtrlsOnly As Boolean = False, Optional ByVal HiddenControlsOnly As Boolean = False)
        ' A non-null shared TempFont always replaces the font the caller passed in.
        If TempFont IsNot Nothing Then
            SelectedFont = TempFont
        End If
        ' This overload always turns the spread theme on.
        ApplyTheme(frm, MenuGroupID, True, SelectedFont, VisibleCtrlsOnly, HiddenControlsOnly)
    End Function
    ''' <summary>
    ''' This overload loads the theme rows and starts the recursive SetTheme pass. Failures inside
    ''' the Try are swallowed, so the form is simply left unthemed.
    ''' </summary>
    Shared Function ApplyTheme(ByVal frm As Control, ByVal MenuGroupID As Integer, ByVal IsActiveSpreadTheme As Boolean, Optional ByVal SelectedFont As Font = Nothing, Optional ByVal VisibleCtrlsOnly As Boolean = False, Optional ByVal HiddenControlsOnly As Boolean = False)
        Dim conn As IDbConnection
        conn = GetConnection()
        ' Open sits outside the Try, so a connection failure goes straight to the caller.
        conn.Open()
        Try
            If TempFont IsNot Nothing Then
                SelectedFont = TempFont
            End If
            ' If neither TempFont nor the caller supplies a font, 8.25pt bold Microsoft Sans Serif
            ' is used.
            If SelectedFont Is Nothing Then
                SelectedFont = New Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
            End If
            ' This must run before SetTheme, because the Button branches index into
            ' DS_ControlTheme.Tables(0) using rows found by GetRowIndex.
            DS_ControlTheme = GetDataSet4Query(String.Format("select * from ThemeSetting4Controls where MenuGroupID={0}", MenuGroupID), Nothing)
            ' The top-level call passes menu ID 0, and the recursive calls pass that value down
            ' unchanged.
            SetTheme(frm, MenuGroupID, IsActiveSpreadTheme, SelectedFont, VisibleCtrlsOnly, HiddenControlsOnly, 0)
        Catch ex As Exception

        End Try
        conn.Close()
    End Function

    Public Shared Sub SetShortcutMessage(ByVal Ctrl As System.Windows.Forms.Control, ByVal Menuid As Int32)
    End Sub

    ''' <summary>
    ''' Themes frm itself by the name of its runtime type, then themes each direct child, recursing
    ''' into containers. Matching on GetType.Name means a subclass with a different type name goes
    ''' to Case Else and only gets the font.
    ''' </summary>
    Private Shared Function SetTheme(ByVal frm As Control, ByVal MenuGroupID As Integer, ByVal IsActiveSpreadTheme As Boolean, Optional ByVal SelectedFont As Font = Nothing, Optional ByVal OnlyVisibledCtrls As Boolean = False, Optional ByVal HiddenOnly As Boolean = False, Optional ByVal Mnuid As Int32 = 0)
        Dim rs_ControlStyling As DataSet
        Dim RsRowindex As String
        Dim ControlName As String = Nothing
        Dim conn As IDbConnection
        Dim strperms As String
        conn = GetConnection()
        conn.Open()

        Try
            Dim RowIndex As String
            Dim TempFrm As Windows.Forms.Form
            ' The Is comparison matches only an exact XtraForm, not a form derived from it. Such a
            ' form gets UseDefaultLookAndFeel so it follows the application-wide skin.
            If frm.GetType Is GetType(XtraForm) Then
                CType(frm, XtraForm).LookAndFeel.UseDefaultLookAndFeel = True
            End If
            Select Case frm.GetType.Name
                Case "Label"
                    If SelectedFont IsNot Nothing Then
                        SetFont(frm, SelectedFont)
                    End If
                    Dim lbl As Windows.Forms.Label = CType(frm, System.Windows.Forms.Label)
                    ' Labels whose names start with "_" keep their designer colours. All other
                    ' labels become black on a transparent background, and lblMarquee is changed
                    ' to maroon afterwards.
                    If Not frm.Name.StartsWith("_") Then
                        lbl.ForeColor = Color.Black
                        ' Setting a transparent BackColor throws when a control does not support
                        ' it. The error is ignored so the rest of the tree is still themed.
                        Try
                            lbl.BackColor = Color.Transparent
                        Catch ex As Exception
                        End Try
                        If String.Compare(lbl.Name, "lblMarquee") = 0 Then
                            lbl.ForeColor = Color.Maroon
                        End If
                    End If
                    lbl.Refresh()

                Case "LabelControl"
                    If SelectedFont IsNot Nothing Then
                        SetFont(frm, SelectedFont)
                    End If
                    Dim lblControl As DevExpress.XtraEditors.LabelControl = CType(frm, DevExpress.XtraEditors.LabelControl)
                    If Not lblControl.Name.StartsWith("_") Then
                        lblControl.ForeColor = Color.Black
                        lblControl.BackColor = Color.Transparent
                    End If
                    ' Unlike the Label branch, the marquee check here also applies to names
                    ' starting with "_".
                    If String.Compare(frm.Name, "lblMarquee") = 0 Then
                        frm.ForeColor = Color.Maroon
                    End If

                Case "TextBox"
                    If SelectedFont IsNot Nothing Then
                        SetFont(frm, SelectedFont)
                    End If
                    RowIndex = GetRowIndex("TextBox")
                    If Not RowIndex Is Nothing Then
                    End If
                Case "FpSpread"
                    If SelectedFont IsNot Nothing Then
                        SetFont(frm, SelectedFont)
                    End If
                    ' The spread branch passes the IsActiveSpreadTheme flag on to SetSpreadTheme.
                    SetSpreadTheme(RowIndex, frm, IsActiveSpreadTheme)
                Case "Button"
                    If SelectedFont IsNot Nothing Then
                        SetFont(frm, SelectedFont)
                    End If
                    Dim bn As System.Windows.Forms.Button = CType(frm, System.Windows.Forms.Button)
                    ' When a "Button" theme row exists, its Style column is cast to the FlatStyle
                    ' enum. For example, a stored 0 gives Flat and a stored 2 gives Standard.
                    RowIndex = GetRowIndex("Button")
                    If Not RowIndex Is Nothing Then
                        bn.ForeColor = Color.Black
                        bn.FlatStyle = CType(DS_ControlTheme.Tables(0).Rows(RowIndex)("Style"), FlatStyle)
                    End If
                Case "SimpleButton"
                    If SelectedFont IsNot Nothing Then
                        SetFont(frm, SelectedFont)
                    End If
                    Dim bn As DevExpress.XtraEditors.SimpleButton = CType(frm, DevExpress.XtraEditors.SimpleButton)
                    ' SimpleButton reuses the "Button" theme row, but only to set a black
                    ' forecolor.
                    RowIndex = GetRowIndex("Button")
                    If Not RowIndex Is Nothing Then
                        bn.ForeColor = Color.Black
                    End If
                Case "CheckBox"
                    If SelectedFont IsNot Nothing Then
                        SetFont(frm, SelectedFont)
                    End If
                    Dim Chblock As System.Windows.Forms.CheckBox = CType(frm, System.Windows.Forms.CheckBox)
                    Chblock.ForeColor = Color.Black
                    Chblock.Refresh()
                Case "CheckEdit"
                    If SelectedFont IsNot Nothing Then
                        SetFont(frm, SelectedFont)
                    End If
                    Dim Chblock As DevExpress.XtraEditors.CheckEdit = CType(frm, DevExpress.XtraEditors.CheckEdit)
                    Chblock.ForeColor = Color.Black
                    Chblock.Refresh()
                Case "DateTimePicker"
                    If SelectedFont IsNot Nothing Then
                        SetFont(frm, SelectedFont)
                    End If
                    RowIndex = GetRowIndex("TextBox")
                    If Not RowIndex Is Nothing Then
                    End If
                Case "RadioButton"
                    If SelectedFont IsNot Nothing Then
                        SetFont(frm, SelectedFont)
                    End If
                    Dim RadBtn As System.Windows.Forms.RadioButton = CType(frm, System.Windows.Forms.RadioButton)
            End Select
            ' The OnlyVisibledCtrls and HiddenOnly filters apply only to this level, because every
            ' recursive call passes False for both. Setting both to True skips every child.
            For Each childCtrl As Control In frm.Controls

                If OnlyVisibledCtrls Then
                    If Not childCtrl.Visible Then Continue For
                End If
                If HiddenOnly Then
                    If childCtrl.Visible Then Continue For
                End If

                ' The font is applied to each child that passes the filters before the type
                ' dispatch, which is why the child branches below do not call SetFont again.
                If SelectedFont IsNot Nothing Then
                    SetFont(childCtrl, SelectedFont)
                End If
                Dim NextFont As Font = SelectedFont
                Select Case childCtrl.GetType.Name
                    ' For these containers, the recursion goes to each grandchild as its own frm.
                    ' The container itself only receives the font applied above.
                    Case "TabControl", "XtraTabControl", "Panel", "TableLayoutPanel"
                        For Each c As Windows.Forms.Control In childCtrl.Controls
                            SetTheme(c, MenuGroupID, IsActiveSpreadTheme, SelectedFont, False, False, Mnuid)

                        Next
                    Case "GroupBox" 'Groupbox
                        ' The GroupBox is passed in as frm, so its children are themed by that
                        ' call. Its caption is then given the font again and set to black.
                        SetTheme(childCtrl, MenuGroupID, IsActiveSpreadTheme, SelectedFont, False, False, Mnuid)
                        If Not NextFont Is Nothing Then
                            SetFont(childCtrl, NextFont)
                        End If
                        Dim GBref As GroupBox = CType(childCtrl, GroupBox)

                        GBref.ForeColor = Color.Black
                    Case "GroupControl" 'Controls labels textboxes and Combos
                        ' GroupControl is handled the same way as GroupBox: recurse first, then
                        ' set the font and a black caption.
                        SetTheme(childCtrl, MenuGroupID, IsActiveSpreadTheme, SelectedFont, False, False, Mnuid)
                        If Not NextFont Is Nothing Then
                            SetFont(childCtrl, NextFont)
                        End If
                        Dim GBref As DevExpress.XtraEditors.GroupControl = CType(childCtrl, DevExpress.XtraEditors.GroupControl)

                        GBref.ForeColor = Color.Black
                    Case "Label"
                        Dim lbl As Windows.Forms.Label = CType(childCtrl, System.Windows.Forms.Label)
                        If Not childCtrl.Name.StartsWith("_") Then
                            lbl.ForeColor = Color.Black
                            Try
                                lbl.BackColor = Color.Transparent
                            Catch ex As Exception
                            End Try
                            If String.Compare(lbl.Name, "lblMarquee") = 0 Then
                                lbl.ForeColor = Color.Maroon
                            End If
                        End If
                        lbl.Refresh()

                    Case "LabelControl"
                        Dim lblControl As DevExpress.XtraEditors.LabelControl = CType(childCtrl, DevExpress.XtraEditors.LabelControl)
                        If Not lblControl.Name.StartsWith("_") Then
                            lblControl.ForeColor = Color.Black
                            lblControl.BackColor = Color.Transparent
                        End If
                        If String.Compare(childCtrl.Name, "lblMarquee") = 0 Then
                            childCtrl.ForeColor = Color.Maroon
                        End If

                    Case "TextBox"
                        RowIndex = GetRowIndex("TextBox")
                        If Not RowIndex Is Nothing Then
                        End If
                    Case "FpSpread"
                        SetSpreadTheme(RowIndex, childCtrl, IsActiveSpreadTheme)
                    Case "Button"

                        Dim btn As System.Windows.Forms.Button = CType(childCtrl, System.Windows.Forms.Button)
                        RowIndex = GetRowIndex("Button")
                        If Not RowIndex Is Nothing Then
                            btn.ForeColor = Color.Black
                            btn.FlatStyle = CType(DS_ControlTheme.Tables(0).Rows(RowIndex)("Style"), FlatStyle)
                        End If
                    Case "SimpleButton"
                        Dim btn As DevExpress.XtraEditors.SimpleButton = CType(childCtrl, DevExpress.XtraEditors.SimpleButton)
                        RowIndex = GetRowIndex("Button")
                        If Not RowIndex Is Nothing Then
                            btn.ForeColor = Color.Black
                        End If

                    Case "CheckBox"
                        Dim Chblock As System.Windows.Forms.CheckBox = CType(childCtrl, System.Windows.Forms.CheckBox)
                        Chblock.ForeColor = Color.Black
                        Chblock.Refresh()
                    Case "CheckEdit"
                        Dim Chblock As DevExpress.XtraEditors.CheckEdit = CType(childCtrl, DevExpress.XtraEditors.CheckEdit)
                        Chblock.ForeColor = Color.Black
                        Chblock.Refresh()
                    Case "DateTimePicker"
                        RowIndex = GetRowIndex("TextBox")
                        If Not RowIndex Is Nothing Then
                        End If
                    Case "RadioButton"
                        Dim RadBtn As System.Windows.Forms.RadioButton = CType(childCtrl, System.Windows.Forms.RadioButton)
                    ' Any other child type keeps its colours and only receives the font applied
                    ' above.
                    Case Else
                End Select

            Next

        Catch ex As Exception
            ' An error stops theming of the remaining children at this level only. Callers higher
            ' in the recursion catch nothing further and carry on with their own children.
            XtraMessageBox.Show(FormatErrorMessage(ex, ErrorMsgFormat.Detailed), MsgHeader, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
        Finally
            ' Every recursive call opens its own connection, and this Finally closes it even when
            ' an error occurs.
            conn.Close()
        End Try
    End Function

#End Region

End Class
