' Shared helpers for master-record edit forms that show one field per row in a FarPoint spread,
' with the field key in column 0, the edited value in column 2 and a type code in column 5.
' ModifyMasters compares those rows against the loaded values in HMod and collects changed or
' placeholder values into HUpd. SetDateandUser and SetLock fill and lock the audit rows, and
' SetTitle names the form after the pressed button. UpdateMasters and GetASBText reach data
' classes by reflection: they build an instance from a connection and criteria, then either call
' SetProperties and Update or read one property. All methods catch their own exceptions, and all
' but GetASBText show them in a message box.
Imports DevExpress.XtraEditors
Imports System.Data
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win
Imports System.Drawing
Imports Fennoren.Win.DShopaid.ReportDesigner
Imports Fennoren.DShopaid.Data4Sql
Imports Fennoren.Win.CustomControls
Imports System.Windows.Forms
Imports Fennoren.win.DShopaid.Maintainence


Partial Public Class FormUtil

    ''' <summary>
    ''' Returns True when at least one row in the first grid, or in a visible second grid, differs
    ''' from HMod. HUpd can still gain entries when it returns False, because unchanged empty fields
    ''' get placeholder values. A key missing from HMod reads as Nothing through the Hashtable
    ''' indexer, so it is treated like a stored empty value.
    ''' </summary>
    Public Shared Function ModifyMasters(ByRef HMod As Hashtable, ByRef HUpd As Hashtable, ByVal SpCtrl1 As FpSpread, Optional ByRef SpCtrl2 As FpSpread = Nothing) As Boolean
        ' Set to True only on branches that record a real difference; placeholder adds leave it
        ' alone, and the Catch resets it to False.
        Dim IfExistsFlg As Boolean = False
        Try
            Dim Actcolor As Color
            Dim Fontcolor As String
            Dim Type As Integer

            With SpCtrl1.ActiveSheet
                ' Column 0 holds the field key, column 2 the current value or, for type 11, the
                ' value in its Tag, and column 5 the type code that picks the comparison below.
                For CntRows = 0 To .RowCount - 1
                    'Check if the field value has been modified
                    Dim key As String = CType(.Cells(CntRows, 0).Value, String)
                    ' Type code 0 rows are skipped and never reach HUpd.
                    If .Cells(CntRows, 5).Value <> 0 Then
                        ' Type 11 rows are compared through the cell Tag in the Else branch
                        ' further down, not through the cell value.
                        If Not .Cells(CntRows, 5).Value = 11 Then
                            If .Cells(CntRows, 5).Value = 9 Then
                                ' Date rows with empty text, or whose value matches the "#12:00:00
                                ' AM#" literal, are not compared and leave no entry in HUpd.
                                If .Cells(CntRows, 2).Text <> "" Then
                                    If .Cells(CntRows, 2).Value <> "#12:00:00 AM#" Then
                                        If HMod(key) <> .Cells(CntRows, 2).Value Then
                                            IfExistsFlg = True
                                            ' HUpd.Add throws if the key is already present, so
                                            ' HUpd must arrive without these keys and no key may
                                            ' appear in both grids. The exception ends the scan,
                                            ' and False is returned with HUpd
                                            ' partly filled.
                                            HUpd.Add(key, .Cells(CntRows, 2).Value)
                                        End If
                                    End If
                                End If
                            ' Type 38 holds a Color. It is compared and stored as dotted R.G.B
                            ' text, so HMod must hold colours in that same form.
                            ElseIf .Cells(CntRows, 5).Value = 38 Then
                                Actcolor = CType(.Cells(CntRows, 2).Value, Color)
                                ' Example: a colour with R=255, G=128, B=0 becomes "255.128.0".
                                ' The alpha channel is dropped, so two colours that differ only in
                                ' alpha compare equal.
                                Fontcolor = Actcolor.R.ToString & "." & Actcolor.G.ToString & "." & Actcolor.B.ToString
                                If HMod(key) <> Fontcolor Then
                                    IfExistsFlg = True
                                    HUpd.Add(key, Fontcolor)
                                End If
                            ' An empty cell with an empty stored value is not a change but still
                            ' gets a placeholder. An empty cell with a stored value counts as a
                            ' change.
                            ElseIf .Cells(CntRows, 2).Value Is Nothing Then
                                If HMod(key) Is Nothing Then
                                    ' Type codes 3 to 8 get 0 as their placeholder and all other
                                    ' codes get "". Example: code 5 with both sides empty adds key
                                    ' → 0 and leaves the flag unchanged.
                                    If .Cells(CntRows, 5).Value >= 3 And .Cells(CntRows, 5).Value <= 8 Then
                                        HUpd.Add(key, 0) 'Fill the value to avoid error while saving
                                    Else
                                        HUpd.Add(key, "") 'Fill the value to avoid error while saving
                                    End If
                                Else
                                    IfExistsFlg = True
                                    ' The cell value is Nothing here, so the displayed text is the
                                    ' only thing left to record. Blank or whitespace text becomes
                                    ' "".
                                    If .Cells(CntRows, 2).Text.Trim <> "" Then
                                        HUpd.Add(key, .Cells(CntRows, 2).Text)
                                    Else
                                        HUpd.Add(key, "")
                                    End If
                                End If
                            Else
                                ' Comparisons here are late-bound, so HMod and cell values of
                                ' different types are converted before they are compared.
                                If Not HMod(key) Is Nothing Then 'Hashtable 'HMod field is not nothing
                                    If HMod(key) <> .Cells(CntRows, 2).Value Then 'Hashtable value in 'HMod not match with spread 
                                        ' A stored Boolean is mapped to 1 or 0 before it is
                                        ' compared, so a checkbox cell holding 1 matches a stored
                                        ' True. Example: stored True with cell 0 gives Type=1,
                                        ' which differs, so key → 0 is added.
                                        If HMod(key).GetType.Name = "Boolean" Then 'Hashtable value in 'HMod data type is boolean
                                            If HMod(key) = "True" Then
                                                Type = 1
                                            Else
                                                Type = 0
                                            End If
                                            If .Cells(CntRows, 2).Value Is Nothing Then 'Spread value is Nothing
                                                IfExistsFlg = True
                                                HUpd.Add(key, "") 'Fill the value to avoid error while saving
                                            ElseIf Type <> .Cells(CntRows, 2).Value Then
                                                IfExistsFlg = True
                                                HUpd.Add(key, .Cells(CntRows, 2).Value) 'Fill the value in spread to hashtable 'hupd
                                            End If
                                        Else
                                            IfExistsFlg = True
                                            HUpd.Add(key, .Cells(CntRows, 2).Value) 'Fill the value in spread to hashtable 'hupd
                                        End If
                                    End If
                                Else
                                    ' Unlike the Is Nothing test above, late-bound = Nothing also
                                    ' matches an empty string, so a blank cell with no stored
                                    ' value only gets a placeholder and is not flagged.
                                    If .Cells(CntRows, 2).Value = Nothing Then
                                        If .Cells(CntRows, 5).Value >= 3 And .Cells(CntRows, 5).Value <= 8 Then
                                            HUpd.Add(key, 0) 'Fill the value to avoid error while saving
                                        Else
                                            HUpd.Add(key, "") 'Fill the value to avoid error while saving
                                        End If
                                    Else
                                        IfExistsFlg = True
                                        HUpd.Add(key, .Cells(CntRows, 2).Value)
                                    End If
                                End If
                            End If
                        Else
                            'Value in 'HMod is nothing
                            If HMod(key) Is Nothing Then
                                'Spread value is not nothing
                                If Trim(CStr(.Cells(CntRows, 2).Tag)) <> "" And .Cells(CntRows, 2).Tag <> "0" Then
                                    IfExistsFlg = True
                                    HUpd.Add(key, .Cells(CntRows, 2).Tag) 'Fill the value in spread to hashtable 'hupd
                                End If
                            Else
                                ' A Nothing Tag raises an exception here, which ends the scan
                                ' through the Catch and returns False.
                                If HMod(key).ToString <> .Cells(CntRows, 2).Tag.ToString Then
                                    ' "0" and "" count as the same empty value in either
                                    ' direction. Example: stored "0" with Tag "" adds nothing,
                                    ' while stored "5" with Tag "7" adds key → "7".
                                    If Not (HMod(key).ToString = "0" And .Cells(CntRows, 2).Tag.ToString = "" Or HMod(key).ToString = "" And .Cells(CntRows, 2).Tag.ToString = "0") Then
                                        IfExistsFlg = True
                                        HUpd.Add(key, .Cells(CntRows, 2).Tag) 'Fill the value in spread to hashtable 'hupd
                                    End If
                                End If
                            End If
                        End If
                    End If
                Next
            End With

            ' The second grid is only read when it is passed in and visible, so a hidden grid
            ' contributes nothing even if it holds edits.
            If SpCtrl2 Is Nothing = False Then
                If SpCtrl2.Visible Then
                    With SpCtrl2.ActiveSheet
                        For CntRows = 0 To .RowCount - 1
                            'Check if the field value has been modified
                            Dim key As String = CType(.Cells(CntRows, 0).Value, String)
                            ' The creator row is skipped in the second grid, so it never reaches
                            ' HUpd from there; the match ignores case.
                            If UCase(key) = "CREATEDBYUSER" Then
                                Continue For
                            End If
                            ' Same rules as the first grid, except that type 38 has no colour
                            ' branch here, so such a row goes through the generic value
                            ' comparison.
                            If .Cells(CntRows, 5).Value <> 0 Then
                                If Not .Cells(CntRows, 5).Value = 11 Then
                                    If .Cells(CntRows, 5).Value = 9 Then
                                        If .Cells(CntRows, 2).Text <> "" Then
                                            If .Cells(CntRows, 2).Value <> "#12:00:00 AM#" Then
                                                If HMod(key) <> .Cells(CntRows, 2).Value Then
                                                    IfExistsFlg = True
                                                    HUpd.Add(key, .Cells(CntRows, 2).Value)
                                                End If
                                            End If
                                        End If
                                    ElseIf .Cells(CntRows, 2).Value Is Nothing Then
                                        If HMod(key) Is Nothing Then
                                            If .Cells(CntRows, 5).Value >= 3 And .Cells(CntRows, 5).Value <= 8 Then
                                                HUpd.Add(key, 0) 'Fill the value to avoid error while saving
                                            Else
                                                HUpd.Add(key, "") 'Fill the value to avoid error while saving
                                            End If
                                        Else
                                            IfExistsFlg = True
                                            If .Cells(CntRows, 2).Text.Trim <> "" Then
                                                HUpd.Add(key, .Cells(CntRows, 2).Text)
                                            Else
                                                HUpd.Add(key, "")
                                            End If
                                        End If
                                    Else
                                        If Not HMod(key) Is Nothing Then 'Hashtable 'HMod field is not nothing
                                            If HMod(key) <> .Cells(CntRows, 2).Value Then 'Hashtable value in 'HMod not match with spread 
                                                If HMod(key).GetType.Name = "Boolean" Then 'Hashtable value in 'HMod data type is boolean
                                                    If HMod(key) = "True" Then
                                                        Type = 1
                                                    Else
                                                        Type = 0
                                                    End If
                                                    If .Cells(CntRows, 2).Value Is Nothing Then 'Spread value is Nothing
                                                        IfExistsFlg = True
                                                        HUpd.Add(key, "") 'Fill the value to avoid error while saving
                                                    ElseIf Type <> .Cells(CntRows, 2).Value Then
                                                        IfExistsFlg = True
                                                        HUpd.Add(key, .Cells(CntRows, 2).Value) 'Fill the value in spread to hashtable 'hupd
                                                    End If
                                                Else
                                                    IfExistsFlg = True
                                                    HUpd.Add(key, .Cells(CntRows, 2).Value) 'Fill the value in spread to hashtable 'hupd
                                                End If
                                            End If
                                        Else
                                            If .Cells(CntRows, 2).Value = Nothing Then
                                                If .Cells(CntRows, 5).Value >= 3 And .Cells(CntRows, 5).Value <= 8 Then
                                                    HUpd.Add(key, 0) 'Fill the value to avoid error while saving
                                                Else
                                                    HUpd.Add(key, "") 'Fill the value to avoid error while saving
                                                End If
                                            Else
                                                IfExistsFlg = True
                                                HUpd.Add(key, .Cells(CntRows, 2).Value)
                                            End If
                                        End If
                                    End If
                                Else
                                    'Value in 'HMod is nothing
                                    If HMod(key) Is Nothing Then
                                        'Spread value is not nothing
                                        If Trim(CStr(.Cells(CntRows, 2).Tag)) <> "" And .Cells(CntRows, 2).Tag <> "0" Then
                                            IfExistsFlg = True
                                            HUpd.Add(key, .Cells(CntRows, 2).Tag) 'Fill the value in spread to hashtable 'hupd
                                        End If
                                    Else
                                        If HMod(key).ToString <> .Cells(CntRows, 2).Tag.ToString Then
                                            If Not (HMod(key).ToString = "0" And .Cells(CntRows, 2).Tag.ToString = "" Or HMod(key).ToString = "" And .Cells(CntRows, 2).Tag.ToString = "0") Then
                                                IfExistsFlg = True
                                                HUpd.Add(key, .Cells(CntRows, 2).Tag) 'Fill the value in spread to hashtable 'hupd
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        Next
                    End With
                End If
            End If
        Catch ex As Exception
            ' Any failure in either scan discards the result and returns False, but keeps whatever
            ' HUpd received before the error.
            IfExistsFlg = False
            XtraMessageBox.Show(Util.FormatErrorMessage(ex, ErrorMsgFormat.Length250), msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
        Return IfExistsFlg
    End Function

    ''' <summary>
    ''' The key in column 0 is matched case-insensitively. The return value is not assigned, so
    ''' callers get Nothing.
    ''' </summary>
    Public Shared Function SetDateandUser(ByVal SpCtrl1 As FpSpread)
        Try
            With SpCtrl1.ActiveSheet
                For CntRows As Integer = 0 To .RowCount - 1
                    ' The value written is a Date, so the cell holds a date and not text.
                    If UCase(.Cells(CntRows, 0).Text) = UCase("CreationDate") Then
                        ' Only the date part is kept, which drops the time of day. Example: 5
                        ' March 2024 10:30 becomes 5 March 2024 00:00.
                        .Cells(CntRows, 2).Value = CDate(Util.GetDate(Nothing, Nothing, "")).Date
                    End If
                    ' Writes through Text, not Value, so the cell shows the login name as typed
                    ' text.
                    If UCase(.Cells(CntRows, 0).Text) = UCase("CreatedbyUser") Then
                        .Cells(CntRows, 2).Text = Util.LoginName
                    End If
                Next
            End With
        Catch ex As Exception
            XtraMessageBox.Show(Util.FormatErrorMessage(ex, ErrorMsgFormat.Length250), msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Function

    ''' <summary>
    ''' The Btn.Text comparisons include the "&amp;" accelerator marker and are case-sensitive. Any
    ''' other caption leaves the title unchanged. Example: Str "Customer" with "&amp;Modify" gives
    ''' "Customer Modification", and "&amp;View" gives "View Customer".
    ''' </summary>
    Public Shared Sub SetTitle(ByVal frm As XtraForm, ByVal Btn As SimpleButton, ByVal Str As String)
        Try
            If Btn.Text = "&Add" Then
                frm.Text = Str & " Addition"
            ElseIf Btn.Text = "&Modify" Then
                frm.Text = Str & " Modification"
            ElseIf Btn.Text = "&View" Then
                frm.Text = "View " & Str
            ElseIf Btn.Text = "&Delete" Then
                frm.Text = Str & " Deletion"
            End If
        Catch ex As Exception
            XtraMessageBox.Show(Util.FormatErrorMessage(ex, ErrorMsgFormat.Length250), msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    ''' <summary>
    ''' Same captions and titles as the XtraForm overload, for plain Windows Forms. An XtraForm
    ''' argument binds to the more specific overload above.
    ''' </summary>
    Public Shared Sub SetTitle(ByVal frm As Form, ByVal Btn As SimpleButton, ByVal Str As String)
        Try
            If Btn.Text = "&Add" Then
                frm.Text = Str & " Addition"
            ElseIf Btn.Text = "&Modify" Then
                frm.Text = Str & " Modification"
            ElseIf Btn.Text = "&View" Then
                frm.Text = "View " & Str
            ElseIf Btn.Text = "&Delete" Then
                frm.Text = Str & " Deletion"
            End If
        Catch ex As Exception
            XtraMessageBox.Show(Util.FormatErrorMessage(ex, ErrorMsgFormat.Length250), msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    ''' <summary>
    ''' Locks and removes focus from the four audit rows, matched case-insensitively on column 0, so
    ''' users cannot tab into or edit them. Other rows keep their settings, and the function returns
    ''' Nothing.
    ''' </summary>
    Public Shared Function SetLock(ByVal SpCtrl1 As FpSpread)
        Try
            With SpCtrl1.ActiveSheet
                For CntRows As Integer = 0 To .RowCount - 1
                    If UCase(.Cells(CntRows, 0).Text) = UCase("CreationDate") Then
                        .Cells(CntRows, 2).Locked = True
                        .Cells(CntRows, 2).CanFocus = False
                    End If
                    If UCase(.Cells(CntRows, 0).Text) = UCase("CreatedbyUser") Then
                        .Cells(CntRows, 2).Locked = True
                        .Cells(CntRows, 2).CanFocus = False
                    End If
                    If UCase(.Cells(CntRows, 0).Text) = UCase("ModifiedDate") Then
                        .Cells(CntRows, 2).Locked = True
                        .Cells(CntRows, 2).CanFocus = False
                    End If
                    If UCase(.Cells(CntRows, 0).Text) = UCase("ModifiedbyUser") Then
                        .Cells(CntRows, 2).Locked = True
                        .Cells(CntRows, 2).CanFocus = False
                    End If
                Next
            End With
        Catch ex As Exception
            XtraMessageBox.Show(Util.FormatErrorMessage(ex, ErrorMsgFormat.Length250), msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Function

    ''' <summary>
    ''' Saves one master record per comma-separated name in TableName. Each name must be a class in
    ''' the Data4Sql namespace of the Fennoren.DShopaid assembly, and Htbl(i) supplies the values
    ''' for name i.
    ''' </summary>
    Public Shared Function UpdateMasters(ByVal TableName As String, ByRef Con As IDbConnection, ByVal Type As UpdationType, ByVal Criteria As String, ByVal ParamArray Htbl() As Hashtable) As Integer
        Try
            ' Loaded by assembly name, unlike GetASBText, which loads the Data4Sql DLL from the
            ' application path.
            Dim ObjAsm As System.Reflection.Assembly = System.Reflection.Assembly.Load("Fennoren.DShopaid")
            Dim ObjClass As System.Type
            Dim Cntr As Int16
            Dim Methd As System.Reflection.MethodInfo
            Dim ObjConArr() As Object

            Dim ObjCon As Object
            Dim strArr() As String
            ' Names are not trimmed, so "A, B" looks up a type named " B". GetType then returns
            ' Nothing, CreateInstance throws, and the function returns -1.
            strArr = Split(TableName, ",")

            For Cntr = 0 To UBound(strArr)
                ObjClass = ObjAsm.GetType("Fennoren.DShopaid.Data4Sql." & strArr(Cntr))
                ' For Add the data class is constructed from (Criteria, Con, Nothing), and for any
                ' other type from (Con, Nothing). Each class must have a constructor of that
                ' shape.
                If Type = UpdationType.Add Then
                    If IsDBNull(Criteria) = False Then
                        ObjConArr = New Object() {Criteria, Con, Nothing}
                    Else
                        XtraMessageBox.Show("Criteria Not Found", "Update" & strArr(Cntr), MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
                Else
                    ObjConArr = New Object() {Con, Nothing}
                End If
                ' The instance is created before the Htbl count is checked, so a name with no
                ' matching hashtable is still constructed but never saved.
                ObjCon = Activator.CreateInstance(ObjClass, ObjConArr)
                ' Example: TableName "A,B" with one hashtable saves A from Htbl(0), constructs B,
                ' then exits the loop without calling SetProperties or Update on B.
                If UBound(Htbl) >= Cntr Then
                    Methd = ObjClass.GetMethod("SetProperties")
                    Methd.Invoke(ObjCon, New Object() {Htbl(Cntr)})
                    ' Update is invoked with a single Nothing argument, so each class's Update
                    ' must take exactly one parameter.
                    Methd = ObjClass.GetMethod("Update")
                    Methd.Invoke(ObjCon, New Object() {Nothing})
                Else
                    Exit For
                End If
            Next
        Catch ex As Exception
            XtraMessageBox.Show(Util.FormatErrorMessage(ex, ErrorMsgFormat.Length250), msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
            ' Success falls through to the end and returns the Integer default of 0, so callers
            ' can tell success from failure by comparing with -1.
            Return -1
        End Try
    End Function

    ''' <summary>
    ''' Looks up the record whose AsbInputField equals fieldValue in the data class named by the
    ''' form record for AsbClass, and returns its AsbOutputField as a string. Any exception is
    ''' swallowed, and the function then returns Nothing.
    ''' </summary>
    Public Shared Function GetASBText(ByRef Con As IDbConnection, ByVal fieldValue As String, ByVal AsbClass As String, ByVal AsbInputField As String, ByVal AsbOutputField As String) As String
        Try
            Dim AsbclassName As String
            Dim ObjAsm As System.Reflection.Assembly
            Dim ObjAsb As MasterForm
            ' The MasterForm record is loaded with the criterion "FormId=" plus AsbClass, and its
            ' FormName supplies the data class name used below.
            ObjAsb = New MasterForm("FormId=" & AsbClass, Con, Nothing)
            If Not ObjAsb Is Nothing Then
                AsbclassName = ObjAsb.FormName
            Else
                XtraMessageBox.Show("Error in finding Asb Class Name", msgheader)
            End If
            ObjAsm = System.Reflection.Assembly.LoadFrom(Util.AppPath & "\Fennoren.DShopaid.Data4Sql.dll")
            Dim ObjClass As Type = ObjAsm.GetType("Fennoren.DShopaid.Data4Sql." & AsbclassName)
            ' Single quotes in fieldValue are doubled for the SQL literal. Example: input field
            ' Code with value O'Neil gives [Code] = 'O''Neil'. The fourth argument, False,
            ' requires a four-parameter constructor.
            Dim ObjConArr() As Object = New Object() {"[" & AsbInputField & "] = '" & Replace(fieldValue, "'", "''") & "'", Con, Nothing, False}
            Dim ObjCon As Object = Activator.CreateInstance(ObjClass, ObjConArr)
            ' GetProperty matches names case-sensitively, so AsbOutputField must match the
            ' property name's casing exactly.
            Dim ObjPropInfo As System.Reflection.PropertyInfo = ObjClass.GetProperty(AsbOutputField)
            If Not ObjPropInfo Is Nothing Then
                Return CStr(ObjPropInfo.GetValue(ObjCon, Nothing))
            Else
                ' An unknown output field name yields "" rather than an error, so callers cannot
                ' tell it apart from an empty value.
                Return ""
            End If
        Catch ex As Exception
        End Try
    End Function

End Class
