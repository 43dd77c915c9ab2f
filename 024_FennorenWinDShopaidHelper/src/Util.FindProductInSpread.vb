' Shared helpers on Util that open modal dialogs and then act on what the user entered or picked,
' plus a few data helpers. The four find methods follow one sequence: fill a search form from the
' spread's columns, theme it, show it modally, read SearchIndex, dispose the form, and when a row
' was chosen move the spread's active cell to it and centre it. AcceptRemarks4WBill returns the
' trimmed text from a remarks dialog. The other helpers import print settings from an XML file,
' split text into width-limited pieces and look up the highest batch code for a product. Every
' method except Breakline catches errors, shows them in a message box and returns the type's
' default value.
Imports System.Management
Imports System.Runtime.InteropServices
Imports System.IO
Imports System.Net.Mail
Imports System.Drawing.Printing
Imports DevExpress.XtraEditors
Imports Fennoren.DShopaid.Data4Sql
Imports Fennoren.DShopaid.Data
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports DevExpress.Data
Imports DevExpress.Data.Filtering

Partial Public Class Util

#Region "Variable Declaration"


#End Region


#Region "public function"

    Public Shared Function AcceptRemarks4WBill(Optional ByVal grpid As String = Nothing, Optional ByVal key As String = Nothing, Optional ByVal RemarksString As String = Nothing, Optional ByVal ConsiderAcceptRemark As Boolean = True, Optional ByVal IsReport As Boolean = False, Optional ByVal DefaultRemarks As Boolean = False) As String

        Try
            Dim Remarks As Remarks
            Dim reason As String

            ' The two option checks are skipped when DefaultRemarks is True, so the dialog then
            ' always opens.
            If DefaultRemarks = False Then
                If ConsiderAcceptRemark = True Then
                    ' The global check comes first; when the lookup returns false, an empty string
                    ' is returned before any form is built.
                    If GetOptionParameter(1, "AcceptRemarks") = False Then Return ""
                End If
                If Not grpid Is Nothing Then
                    ' The group and key check runs only when a group is passed. When no key is
                    ' given, Nothing is passed as the key.
                    If GetOptionParameter(grpid, key) = False Then Return ""
                End If


            End If

            Remarks = New Remarks
            ApplyTheme(Remarks, GetMenuGroupID("Add Tax"))

            ' In VB, Nothing compares equal to "", so passing no text leaves the box as the form
            ' sets it.
            If Not RemarksString = "" Then Remarks.TxtRemarks.Text = RemarksString

            ' Report mode widens the text box, moves the buttons to suit and relabels the prompt
            ' for footer text.
            If IsReport = True Then
                Remarks.lblRemarks.Size = New System.Drawing.Size(103, 15)
                Remarks.TxtRemarks.Size = New System.Drawing.Size(516, 109)
                Remarks.btnCancel.Location = New System.Drawing.Point(338, 155)
                Remarks.btnOk.Location = New System.Drawing.Point(434, 155)
                Remarks.Width = 540
                Remarks.lblRemarks.Text = "Enter Footer :"
            End If

            Remarks.btnCancel.Visible = True
            ' The dialog result is not checked. The trimmed text is read once the modal dialog
            ' returns, whichever button closed it.
            Remarks.ShowDialog()

            reason = Remarks.TxtRemarks.Text.Trim()
            ' The text is taken before Dispose, so the return value does not depend on the form
            ' after disposal.
            Remarks.Dispose()
            Return reason


        Catch ex As Exception
            ' After an error, the String function returns Nothing, not "".
            XtraMessageBox.Show(FormatErrorMessage(ex, ErrorMsgFormat.Full), MsgHeader, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Function

        End Try

    End Function

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' NAME:		FindProductInSpread		
    '
    ' Inputs:	SprCtrl - Spread Control (	SPrDetail / SprDelivery/ SPrOrder / 
    '					SPrReceipt/ SPrTransfer /	SPrDelivery	)
    '			PCodeColumn - Column number of the Product Code column in the 
    '					above spread
    '			PNameColumn - Column number of the Product Name column
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

    Public Shared Function FindProductInSpread(ByVal SprCtrl As FpSpread, ByVal PCodeColumnIndex As Integer, ByVal PNameColumnIndex As Integer)
        ' Does nothing when the active sheet has no rows. The function never assigns a return
        ' value, so callers always get Nothing.
        Try

            If SprCtrl.ActiveSheet.Rows.Count > 0 Then
                Dim findresult As Integer
                Dim FindinSpreadForm As New FindinSpread
                ' Loads the product code and name columns into the search form before it is shown,
                ' so the user searches the spread's current rows.
                FindinSpreadForm.GetValuesFromSpread(SprCtrl, PCodeColumnIndex, PNameColumnIndex)
                ApplyTheme(FindinSpreadForm, GetMenuGroupID("Add Tax"))
                FindinSpreadForm.ShowDialog()
                ' ShowDialog blocks until the form closes, so these three lines run on a closed
                ' form that is about to be disposed.
                FindinSpreadForm.BringToFront()
                FindinSpreadForm.Lookup.Focus()
                FindinSpreadForm.TopMost = True
                ' A value of -1 means no row was chosen. Any other value is used directly as a row
                ' index of the active sheet.
                findresult = FindinSpreadForm.SearchIndex
                FindinSpreadForm.Dispose()

                If findresult <> -1 Then
                    SetFocusIndicator(SprCtrl)
                    ' Example: a SearchIndex of 57 with the name column at 3 makes cell (57, 3)
                    ' active. The row is then put at the top of viewport 0, and ShowCell centres
                    ' it in that viewport.
                    SprCtrl.ActiveSheet.SetActiveCell(findresult, PNameColumnIndex)
                    SprCtrl.SetViewportTopRow(0, findresult)
                    SprCtrl.ShowCell(0, 0, findresult, PNameColumnIndex, VerticalPosition.Center, HorizontalPosition.Center)

                End If
                ' Focus goes back to the spread whether or not a row was found.
                SprCtrl.Focus()
            End If

        Catch ex As Exception
            XtraMessageBox.Show(FormatErrorMessage(ex, ErrorMsgFormat.Full), MsgHeader, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Function
        End Try

    End Function

    ''' <summary>
    ''' Same flow as FindProductInSpread, with two differences. The form is filled through its
    ''' duplicate-skipping loader, and the extra columns in extracol are passed to it. The found row
    ''' is focused at focuscol instead of the name column.
    ''' </summary>
    Public Shared Function FindProductInSpreadDistinct(ByVal SprCtrl As FpSpread, ByVal PCodeColumnIndex As Integer, ByVal PNameColumnIndex As Integer, ByVal extracol As Hashtable, ByVal focuscol As Integer)
        Try

            If SprCtrl.ActiveSheet.Rows.Count > 0 Then
                Dim findresult As Integer
                Dim FindinSpreadForm As New FindinSpread
                FindinSpreadForm.GetValuesFromSpreadWithoutduplicate(SprCtrl, PCodeColumnIndex, PNameColumnIndex, extracol)
                ApplyTheme(FindinSpreadForm, GetMenuGroupID("Add Tax"))

                ' The name check ignores case. The spread named SprDetail shows lblbnumber and
                ' hides the code/name choice, and every other spread shows the choice instead.
                If UCase(SprCtrl.Name) = "SPRDETAIL" Then
                    FindinSpreadForm.lblbnumber.Visible = True
                    FindinSpreadForm.OptCode.Visible = False
                    FindinSpreadForm.OptName.Visible = False

                Else
                    FindinSpreadForm.lblbnumber.Visible = False
                    FindinSpreadForm.OptCode.Visible = True
                    FindinSpreadForm.OptName.Visible = True

                End If

                FindinSpreadForm.ShowDialog()
                FindinSpreadForm.BringToFront()
                FindinSpreadForm.Lookup.Focus()
                FindinSpreadForm.TopMost = True
                findresult = FindinSpreadForm.SearchIndex
                FindinSpreadForm.Dispose()

                If findresult <> -1 Then
                    SetFocusIndicator(SprCtrl)
                    SprCtrl.ActiveSheet.SetActiveCell(findresult, focuscol)
                    SprCtrl.SetViewportTopRow(0, findresult)
                    SprCtrl.ShowCell(0, 0, findresult, focuscol, VerticalPosition.Center, HorizontalPosition.Center)


                End If
                SprCtrl.Focus()
            End If

        Catch ex As Exception
            XtraMessageBox.Show(FormatErrorMessage(ex, ErrorMsgFormat.Full), MsgHeader, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Function
        End Try

    End Function

    ''' <summary>
    ''' EAN variant: it uses the FindSpreadWithEANCode form, which is also given the EAN column
    ''' index. Otherwise it behaves like FindProductInSpreadDistinct.
    ''' </summary>
    Public Shared Function FindProductInSpreadDistinctwithEAN(ByVal SprCtrl As FpSpread, ByVal PCodeColumnIndex As Integer, ByVal PNameColumnIndex As Integer, ByVal extracol As Hashtable, ByVal focuscol As Integer, ByVal EANcolIndex As Integer)
        Try

            If SprCtrl.ActiveSheet.Rows.Count > 0 Then
                Dim findresult As Integer
                Dim FindinSpreadForm As New FindSpreadWithEANCode

                FindinSpreadForm.GetValuesFromSpreadWithoutduplicatewithEANCode(SprCtrl, PCodeColumnIndex, PNameColumnIndex, extracol, EANcolIndex)
                ApplyTheme(FindinSpreadForm, GetMenuGroupID("Add Tax"))

                If UCase(SprCtrl.Name) = "SPRDETAIL" Then
                    FindinSpreadForm.lblbnumber.Visible = True
                    FindinSpreadForm.OptCode.Visible = False
                    FindinSpreadForm.OptName.Visible = False

                Else
                    FindinSpreadForm.lblbnumber.Visible = False
                    FindinSpreadForm.OptCode.Visible = True
                    FindinSpreadForm.OptName.Visible = True

                End If

                FindinSpreadForm.ShowDialog()
                FindinSpreadForm.BringToFront()
                FindinSpreadForm.Lookup.Focus()
                FindinSpreadForm.TopMost = True
                findresult = FindinSpreadForm.SearchIndex
                FindinSpreadForm.Dispose()

                If findresult <> -1 Then
                    SetFocusIndicator(SprCtrl)
                    SprCtrl.ActiveSheet.SetActiveCell(findresult, focuscol)
                    SprCtrl.SetViewportTopRow(0, findresult)
                    SprCtrl.ShowCell(0, 0, findresult, focuscol, VerticalPosition.Center, HorizontalPosition.Center)


                End If
                SprCtrl.Focus()
            End If

        Catch ex As Exception
            XtraMessageBox.Show(FormatErrorMessage(ex, ErrorMsgFormat.Full), MsgHeader, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Function
        End Try

    End Function

    ''' <summary>
    ''' Like the EAN variant, but it also passes DView to the form's loader. When the caller omits
    ''' DView, the loader receives Nothing.
    ''' </summary>
    Public Shared Function FindProductInSpreadDistinctwithEANUsingView(ByVal SprCtrl As FpSpread, ByVal PCodeColumnIndex As Integer, ByVal PNameColumnIndex As Integer, ByVal extracol As Hashtable, ByVal focuscol As Integer, ByVal EANcolIndex As Integer, Optional ByVal DView As DataTable = Nothing)
        Try

            If SprCtrl.ActiveSheet.Rows.Count > 0 Then
                Dim findresult As Integer
                Dim FindinSpreadForm As New FindSpreadWithEANCode

                FindinSpreadForm.GetValuesFromSpreadWithoutduplicatewithEANCode1(SprCtrl, PCodeColumnIndex, PNameColumnIndex, extracol, EANcolIndex, DView)
                ApplyTheme(FindinSpreadForm, GetMenuGroupID("Add Tax"))

                If UCase(SprCtrl.Name) = "SPRDETAIL" Then
                    FindinSpreadForm.lblbnumber.Visible = True
                    FindinSpreadForm.OptCode.Visible = False
                    FindinSpreadForm.OptName.Visible = False

                Else
                    FindinSpreadForm.lblbnumber.Visible = False
                    FindinSpreadForm.OptCode.Visible = True
                    FindinSpreadForm.OptName.Visible = True

                End If

                FindinSpreadForm.ShowDialog()
                FindinSpreadForm.BringToFront()
                FindinSpreadForm.Lookup.Focus()
                FindinSpreadForm.TopMost = True
                findresult = FindinSpreadForm.SearchIndex
                FindinSpreadForm.Dispose()

                If findresult <> -1 Then
                    SetFocusIndicator(SprCtrl)
                    SprCtrl.ActiveSheet.SetActiveCell(findresult, focuscol)
                    SprCtrl.SetViewportTopRow(0, findresult)
                    SprCtrl.ShowCell(0, 0, findresult, focuscol, VerticalPosition.Center, HorizontalPosition.Center)


                End If
                SprCtrl.Focus()
            End If

        Catch ex As Exception
            XtraMessageBox.Show(FormatErrorMessage(ex, ErrorMsgFormat.Full), MsgHeader, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Function
        End Try

    End Function

    ''' <summary>
    ''' Imports settings rows from an XML file into Tablename under a new setting number and the
    ''' name Setname. It returns True on success and False after a reported error.
    ''' </summary>
    Public Shared Function getxmlfile(ByVal filename As String, ByVal Tablename As String, Optional ByVal Setname As String = "", Optional ByVal Modname As String = "") As Boolean

        Dim lDs As DataSet
        Dim cnSrc As IDbConnection = GetConnection()
        Dim cmd As IDbCommand = GetCommand()
        Dim da As IDbDataAdapter = GetDataAdapter()

        Try
            cnSrc.Open()
            With cmd
                .Connection = cnSrc

                ' The condition 1=2 matches no rows, so Fill brings back only the table's columns.
                ' That gives ReadXml a schema to load into.
                .CommandText = "Select * from " & Tablename & " where 1=2"
                .CommandTimeout = 0

            End With

            If Not lDs Is Nothing Then
                lDs.Dispose()

            End If
            lDs = New DataSet(Tablename)

            da.SelectCommand = cmd
            da.Fill(lDs)
            lDs.ReadXml(filename)
            ' Every imported row gets the same new number. Example: if the last stored setting is
            ' 4, all rows from the file get SettingNo 5 and SettingName Setname.
            Dim SettingNumber As Integer = PrintSetting.GetLastSettingNo(cnSrc, Nothing) + 1
            For I As Integer = 0 To lDs.Tables(0).Rows.Count - 1
                lDs.Tables(0).Rows(I)("SettingName") = Setname
                lDs.Tables(0).Rows(I)("SettingNo") = SettingNumber
            Next
            ' SqlCommandBuilder takes a SqlDataAdapter, so GetDataAdapter must return one here.
            ' The builder produces the insert command that Update uses.
            Dim cmdb As New SqlClient.SqlCommandBuilder(da)
            ' Rows loaded by ReadXml are in the Added state, and editing them keeps it, so Update
            ' inserts them all.
            da.Update(lDs)
            XtraMessageBox.Show("Settings Name :" & Setname & " File Imported Successfully", MsgHeader, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return True
        Catch ex As Exception
            XtraMessageBox.Show(FormatErrorMessage(ex, ErrorMsgFormat.Full), MsgHeader, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Function
        Finally
            ' The connection is disposed on both success and failure.
            cnSrc.Dispose()
        End Try
    End Function
    ''' <summary>
    ''' Splits s into pieces of at most nLen characters, breaking where it can just after a space or
    ''' comma. Example with "ab cd ef" and nLen 4: position 4 is "c", so the piece is cut after the
    ''' space at 3, giving "ab ". The same rule gives "cd ". The rest fits, giving "ef".
    ''' </summary>
    Public Shared Function Breakline(ByVal s As String, ByVal nLen As Long) As String()
        Try
            Dim Lines As String
            Dim L As Long
            Dim I As Long
            Dim J As Long
            L = Len(s)
            J = nLen
            I = 1
            Do While I <= L
                J = nLen
                ' This branch keeps a full nLen piece. It applies when the piece's last character
                ' is a space or comma, or when the piece runs past the end of the text.
                If Mid(s, I - 1 + J, 1) = " " Or Mid(s, I - 1 + J, 1) = "," Or I - 1 + J > L Then
                    Lines = Lines & Mid(s, I, nLen) & "|"
                Else
                    ' Picks whichever of the last space or last comma comes later in the next nLen
                    ' characters. That character ends the piece.
                    J = IIf(InStrRev(Mid(s, I, nLen), " ") > InStrRev(Mid(s, I, nLen), ","), InStrRev(Mid(s, I, nLen), " "), InStrRev(Mid(s, I, nLen), ","))
                    ' When the slice has neither a space nor a comma, the word is cut hard at nLen
                    ' characters.
                    If J = 0 Then J = nLen
                    Lines = Lines & Mid(s, I, J) & "|"
                End If
                I = I + J
            Loop
            ' The pipe only separates lines, so text that contains a pipe gets split there as
            ' well. For an empty string, Lines stays empty and no trailing separator is removed.
            If Len(Lines) > 0 Then Lines = Left(Lines, Len(Lines) - 1)
            Return Split(Lines, "|")
        Catch ex As Exception
            ' Errors go to the caller instead of a message box.
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Returns the highest Batchcode stored for the product, or 0 when it has no batches. A failure
    ''' also returns 0 after the message is shown.
    ''' </summary>
    Public Shared Function GetLastBatch(ByVal Prodcode As Integer) As Integer
        Dim cn As IDbConnection = GetConnection()
        Try


            Dim cmd As IDbCommand
            Dim sqltxt As String
            Dim bcode As Integer
            cn.Open()
            ' The integer product code is put into the SQL text inside quotes. isnull turns an
            ' empty Max into 0.
            sqltxt = "select isnull(Max(Batchcode),0)from Batches where productcode = '" & Prodcode & "'"
            cmd = GetCommand()

            With cmd
                .Connection = cn
                .CommandText = sqltxt
                .CommandTimeout = 0

            End With

            ' ExecuteScalar returns an Object, which is converted to Integer here.
            bcode = cmd.ExecuteScalar


            Return bcode

        Catch ex As Exception
            XtraMessageBox.Show(FormatErrorMessage(ex, ErrorMsgFormat.Full), MsgHeader, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Function

        Finally
            ' The connection is disposed whether the query succeeds or fails.
            cn.Dispose()
        End Try
    End Function

#End Region
End Class
