' Compares two hashtables of a record's original and modified field values and lists each field
' whose text differs in a grid, showing old and new display text side by side. It then hands a
' summary back to the form that opened it. The two-argument constructor records that calling form
' and control. The caller sets HashOriginal, HashModified and formid before Load or
' displayinmaster fills the grid through LoadData, which resolves display text with GetFieldValue
' and splitValue. OK builds a result string, and disposal copies it into the control's Tag and
' writes closedstatus and eventstatus into the calling form by reflection.
Imports DevEx = DevExpress.XtraEditors

Public Class ModificationDisplay
    Inherits DevExpress.XtraEditors.XtraForm
    Dim Actfrm As DevExpress.XtraEditors.XtraForm
    Dim actctrl As Windows.Forms.Control
    ''' <summary>
    ''' True only when the two-argument constructor is used, and it gates grid loading, result
    ''' building and the write-back to the calling form.
    ''' </summary>
    Dim Refocus As Boolean
    Private DevExMessageBox As DevExpress.XtraEditors.XtraMessageBox
    Public HashOriginal As Collections.Hashtable
    Public HashModified As Collections.Hashtable
    Public formid As String
    Dim i As Integer
    ''' <summary>
    ''' Built by OK, one entry per listed row as "rownumber.field-old:new;", for example
    ''' "1.Price-10:12;2.Qty-1:3;".
    ''' </summary>
    Dim Resultstring As String
    Dim closedstatus As Boolean = False
    ''' <summary>
    ''' Set by LoadData to a count such as "2 Fields Modified", and left Nothing when no field
    ''' differs.
    ''' </summary>
    Dim eventstatus As String
#Region "Constructor"
    Dim tempcon As IDbConnection
    Public Sub New()
        MyBase.New()
        Refocus = False
        InitializeComponent()
    End Sub
    ''' <summary>
    ''' Chosen from PackageId when the form is created, and recomputed in Load.
    ''' </summary>
    Dim MsgHeader As String = IIf((PackageId = 1) Or (PackageId = 6), "Shopaid.Net-DE", "Shopaid.Net-RE")
    Public Sub New(ByVal actfrm As DevExpress.XtraEditors.XtraForm, ByVal actctrl As Windows.Forms.Control)
        MyBase.New()
        Me.Actfrm = actfrm
        Me.actctrl = actctrl
        Refocus = True
        InitializeComponent()
    End Sub
#End Region
    Private Sub ModificationDisplay_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Disposed
        Try
            If Refocus = True Then
                ' The disposal that OK and Cancel trigger is the only point where results reach
                ' the caller, so Resultstring must be complete before Dispose.
                Actfrm.Focus()
                actctrl.Tag = Resultstring
                Dim actfrmtyp As Type = Actfrm.GetType
                ' GetFields without binding flags returns only public fields, so the calling form
                ' must expose public fields named closedstatus or eventstatus, matched
                ' case-insensitively; a form with neither field receives only the Tag.
                Dim fields() As Reflection.FieldInfo = actfrmtyp.GetFields
                Dim fieldname As String
                For i = 0 To fields.Length - 1
                    fieldname = UCase(fields(i).Name)
                    If fieldname = "CLOSEDSTATUS" Then
                        fields(i).SetValue(Actfrm, closedstatus)
                    ElseIf fieldname = "EVENTSTATUS" Then
                        fields(i).SetValue(Actfrm, eventstatus)
                    End If
                Next
            End If
            GC.Collect()
        Catch ex As Exception
            DevEx.XtraMessageBox.Show(FormatErrorMessage(ex, ErrorMsgFormat.CompleteInfo), MsgHeader, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub
    Private Sub ModificationDisplay_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Dim compform As Fennoren.DShopaid.Data4Sql.MasterForm
            tempcon = Util.UserCon

            If Refocus = True Then
                ' Both hashtables are required; if either is Nothing the grid and title stay as
                ' designed and eventstatus stays Nothing.
                If HashOriginal Is Nothing = False And HashModified Is Nothing = False Then
                    ' The MasterForm row for formid supplies the form name used in the window
                    ' title.
                    compform = New Fennoren.DShopaid.Data4Sql.MasterForm("formid=" & formid, tempcon, Nothing)
                    Me.Text = compform.FormName & " Master Correction"
                    LoadData(HashOriginal, HashModified)
                End If
            End If
            If (PackageId = 1) Or (PackageId = 6) Then
                MsgHeader = "Shopaid.Net-DE"
            Else
                MsgHeader = "Shopaid.Net-RE"
            End If
        Catch ex As Exception
            DevEx.XtraMessageBox.Show(FormatErrorMessage(ex, ErrorMsgFormat.CompleteInfo), MsgHeader, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    Private Sub Btnok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btnok.Click
        Try
            Dim Rowno As Integer
            Resultstring = ""
            ' Set before the loop, so OK reports closed even when no rows were listed.
            closedstatus = True
            If Refocus = True Then
                For Rowno = 0 To SprInformation.ActiveSheet.RowCount - 1
                    ' Rows with a blank field name are skipped, but numbering still follows the
                    ' grid index, so row index 2 yields "3.".
                    If Trim(SprInformation.ActiveSheet.Cells(Rowno, 0).Text) <> "" Then
                        Resultstring += CStr(Rowno + 1) + "." + SprInformation.ActiveSheet.Cells(Rowno, 0).Text + "-" + SprInformation.ActiveSheet.Cells(Rowno, 1).Text + ":" + SprInformation.ActiveSheet.Cells(Rowno, 2).Text + ";" + ""
                    End If
                Next
            End If
            Me.Dispose()
        Catch ex As Exception
            DevEx.XtraMessageBox.Show(FormatErrorMessage(ex, ErrorMsgFormat.CompleteInfo), MsgHeader, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub
    Public Sub displayinmaster()
        Try
            Dim compform As Fennoren.DShopaid.Data4Sql.MasterForm
            tempcon = Util.UserCon
            If Refocus = True Then
                If HashOriginal Is Nothing = False And HashModified Is Nothing = False Then
                    compform = New Fennoren.DShopaid.Data4Sql.MasterForm("formid=" & formid, tempcon, Nothing)
                    Me.Text = compform.FormName & " Master Correction"
                    LoadData(HashOriginal, HashModified)
                End If
            End If
        Catch ex As Exception
            DevEx.XtraMessageBox.Show(FormatErrorMessage(ex, ErrorMsgFormat.CompleteInfo), MsgHeader, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
        ' OK runs even if loading failed, so the result may be empty; the form is disposed without
        ' being shown, and the caller receives the result without user input.
        Btnok_Click(Nothing, Nothing)
    End Sub
    ''' <summary>
    ''' Only keys of hCurrent are examined, so a key present only in hPrevious is never listed.
    ''' Values are compared as strings, so Nothing and "" count as equal. Row order follows the
    ''' hashtable's enumeration order.
    ''' </summary>
    Private Sub LoadData(ByVal hPrevious As Collections.Hashtable, ByVal hCurrent As Collections.Hashtable)
        Try
            Dim fieldname As String
            SprInformation.ActiveSheet.RowCount = 0
            ' The class-level i counts added rows here and is also reused as the loop index in the
            ' Disposed handler.
            i = 0
            With SprInformation.ActiveSheet
                For Each fieldname In hCurrent.Keys

                    If Not Convert.ToString(hCurrent.Item(fieldname)) = Convert.ToString(hPrevious.Item(fieldname)) Then
                        .RowCount += 1
                        .Cells(i, 0).Value = fieldname
                        ' Type 0 resolves the old value and 1 the new one; they differ only for
                        ' lookup fields whose input and output columns match.
                        .Cells(i, 1).Value = GetFieldValue(fieldname, hPrevious.Item(fieldname), formid, 0)
                        .Cells(i, 2).Value = GetFieldValue(fieldname, hCurrent.Item(fieldname), formid, 1)
                        i += 1
                        If i = 1 Then
                            eventstatus = CStr(i) & " Field Modified"
                        Else
                            eventstatus = CStr(i) & " Fields Modified"
                        End If
                    End If

                Next
                If Not i = 0 Then
                    ' Locks every cell once at least one row exists, making the grid read-only.
                    .Cells(0, 0, .RowCount - 1, .ColumnCount - 1).Locked = True
                End If
            End With
        Catch ex As Exception
            DevEx.XtraMessageBox.Show(FormatErrorMessage(ex, ErrorMsgFormat.CompleteInfo), MsgHeader, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        closedstatus = False
        Me.Dispose()
    End Sub
    ''' <summary>
    ''' Looks up the field's MasterSetting by formid and field name. FieldType 11 goes through
    ''' FormUtil.GetASBText, FieldType 2 maps a stored code to its label, and any other type is
    ''' returned as is. After showing an error it returns Nothing.
    ''' </summary>
    Private Function GetFieldValue(ByVal FieldName As String, ByVal fieldvalue As String, ByVal formid As Integer, Optional ByVal Type As Integer = 0) As String
        Try
            Dim msmasterform As Fennoren.DShopaid.Data4Sql.MasterSetting
            Dim msmasterautolist As Fennoren.DShopaid.Data4Sql.MasterAutolist
            ' Single quotes in the field name are doubled to keep the SQL literal well formed.
            Dim whereclause As String = "formid=" + CStr(formid) + " and FieldName='" + Replace(FieldName, "'", "''") + "'"
            msmasterform = New Fennoren.DShopaid.Data4Sql.MasterSetting(whereclause, tempcon, Nothing, False)
            If msmasterform.FieldType = 11 Then
                If Type = 0 Then
                    Return FormUtil.GetASBText(tempcon, fieldvalue, msmasterform.AsbMasterClass, msmasterform.AsbInputField, msmasterform.AsbOutputField)
                Else
                    ' When input and output columns coincide for a new value, the input column is
                    ' replaced by the FieldName of the autolist row with fieldid=1 of the lookup
                    ' class.
                    If UCase(msmasterform.AsbInputField) = UCase(msmasterform.AsbOutputField) Then
                        msmasterautolist = New Fennoren.DShopaid.Data4Sql.MasterAutolist("Formid=" & msmasterform.AsbMasterClass & " and fieldid=1", tempcon, Nothing, False)
                        Return FormUtil.GetASBText(tempcon, fieldvalue, msmasterform.AsbMasterClass, msmasterautolist.FieldName, msmasterform.AsbOutputField)
                    Else
                        Return FormUtil.GetASBText(tempcon, fieldvalue, msmasterform.AsbMasterClass, msmasterform.AsbInputField, msmasterform.AsbOutputField)
                    End If

                End If
            ElseIf msmasterform.FieldType = 2 Then
                ' Boolean text becomes "1" or "0" so it can match the codes stored in
                ' PossibleValues.
                If fieldvalue = "True" Then
                    fieldvalue = CStr(1)
                ElseIf fieldvalue = "False" Then
                    fieldvalue = CStr(0)
                End If
                Return splitValue(msmasterform.PossibleValues, fieldvalue)
            Else
                Return fieldvalue
            End If
        Catch ex As Exception
            DevEx.XtraMessageBox.Show(FormatErrorMessage(ex, ErrorMsgFormat.CompleteInfo), MsgHeader, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Function
    ''' <summary>
    ''' PossibleValues holds "Label-Code" pairs separated by semicolons, so "Yes-1;No-0" with "1"
    ''' returns "Yes". An entry without a hyphen reached before a match returns fieldvalue
    ''' unchanged. If every entry has a hyphen and none matches, the result is Nothing.
    ''' </summary>
    Private Function splitValue(ByVal possiblevalue As String, ByVal fieldvalue As String) As String
        Try

            Dim splitparts() As String
            Dim retvalue As String
            Dim x As Integer
            Dim tempsplitvalue() As String
            If fieldvalue = "" Then
                retvalue = fieldvalue
            Else
                tempsplitvalue = Split(possiblevalue, ";")
                For x = 0 To tempsplitvalue.Length - 1
                    splitparts = Split(tempsplitvalue(x), "-")
                    If splitparts.Length > 1 Then
                        If splitparts(1) = fieldvalue Then
                            retvalue = splitparts(0)
                            Exit For
                        End If
                    Else
                        retvalue = fieldvalue
                        Exit For
                    End If
                Next
            End If
            Return retvalue
        Catch ex As Exception
            DevEx.XtraMessageBox.Show(FormatErrorMessage(ex, ErrorMsgFormat.CompleteInfo), MsgHeader, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Function
    ''' <summary>
    ''' Column header details rebuilt after each layout save.
    ''' </summary>
    Dim HeaderID As Collections.Hashtable

    Private Sub SprInformation_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles SprInformation.KeyDown
        Dim tempcon As IDbConnection
        Try
            If e.KeyCode = Keys.S And e.Control = True Then
                ' Uses its own connection rather than the class-level one, and the Finally block
                ' closes it.
                tempcon = GetConnection()
                tempcon.Open()
                SetSpreadSettings("Modification Display", HeaderID, SprInformation, tempcon, Nothing)
                DevEx.XtraMessageBox.Show(Me, "Stucture Saved Successfully", MsgHeader, MessageBoxButtons.OK, MessageBoxIcon.Information)
                ' Settings are reloaded right after saving so the grid and HeaderID reflect the
                ' stored layout.
                GetSpreadSetting("Modification Display", SprInformation, tempcon)
                HeaderID = New Collections.Hashtable
                LoadHeaderDetailsinHashTable(HeaderID, SprInformation)
            End If
        Catch ex As Exception
            ' Unlike the other handlers, errors here propagate to the caller instead of being
            ' shown in a message box.
            Throw ex
        Finally
            If Not IsNothing(tempcon) Then
                If tempcon.State = ConnectionState.Open Then
                    tempcon.Close()
                End If
            End If
        End Try
    End Sub
End Class
