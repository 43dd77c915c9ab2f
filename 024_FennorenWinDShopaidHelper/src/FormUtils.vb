' These helpers drive FarPoint spreads that show one field per row. Column 0 holds a key, column 1
' the caption and column 2 the entered value. Column 4 is a mandatory flag, column 5 a type code,
' and column 6 holds combo defaults. SetWidth sizes a spread to its visible columns, the focus
' helpers move keyboard focus between two spreads and a button, checkMandatory checks required
' rows, AddMasters collects key/value pairs and ClearMasters resets the values. The focus helpers
' share class-level flags that flip on each call, so alternate calls take different branches.
' Every method catches its own exceptions and shows them in an XtraMessageBox titled msgheader.
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.Data.SqlTypes
Imports Microsoft.Win32
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.Model
Imports FarPoint.Win.Spread.CellType
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports Fennoren
Imports Fennoren.Util
Imports Microsoft.VisualBasic.ControlChars

Partial Public Class FormUtil

    'Used to tell MoveToPreviousAndNext apart

    Public Shared Sub SetWidth(ByVal SprCtrl1 As FpSpread, Optional ByVal SprCtrl2 As FpSpread = Nothing)
        ' Hides column 0 and every column from 4 on, fixes column 3 at 15, and sets the control
        ' width to the sum of columns 1 to 3 plus a margin. The optional second spread gets the
        ' same layout on its own, with iWidth reset before it is summed.
        Dim iWidth As Double
        Dim i As Short

        Try
            With SprCtrl1.ActiveSheet


                iWidth = 0

                ' Column 0 carries the row key that AddMasters uses, so it is hidden rather than
                ' removed.
                .Columns(0).Width = 0
                .Columns(0).Visible = False

                .Columns(3).Width = 15

                ' The sum runs after column 3 is forced to 15, so the new width is the one
                ' counted.
                For i = 1 To 3
                    iWidth = iWidth + .Columns(i).Width
                Next

                ' Columns 4 and up hold the flag, type code and combo default read by
                ' checkMandatory, AddMasters and ClearMasters, so they stay in the sheet but are
                ' not shown.
                For i = 4 To .Columns.Count - 1
                    .Columns(i).Width = 0
                    .Columns(i).Visible = False
                Next

                .ColumnHeader.Visible = False
                .RowHeader.Visible = False

                ' A row 0 caption containing "Select" marks that value cell, and the single-row
                ' checkMandatory also treats that row as required.
                If SprCtrl1.ActiveSheet.Cells(0, 1).Text.Contains("Select") Then
                    SprCtrl1.ActiveSheet.Cells(0, 2).BackColor = Color.AliceBlue
                End If

            End With

            ' When all rows fit within the control's height, 20 extra pixels are enough; otherwise
            ' 25 leaves room for the vertical bar. Example: widths 100, 150 and 15 give 265, so
            ' the control becomes 285 or 290 wide.
            If SprCtrl1.Height > SprCtrl1.ActiveSheet.RowCount * SprCtrl1.ActiveSheet.Rows(0).Height Then

                SprCtrl1.Width = iWidth + 20
            Else
                SprCtrl1.Width = iWidth + 25
            End If

            ' The width now matches the visible columns, so horizontal scrolling is turned off.
            SprCtrl1.HorizontalScrollBarPolicy = ScrollBarPolicy.Never

            If Not SprCtrl2 Is Nothing Then
                With SprCtrl2.ActiveSheet


                    iWidth = 0

                    .Columns(0).Width = 0
                    .Columns(0).Visible = False

                    .Columns(3).Width = 15

                    For i = 1 To 3
                        iWidth = iWidth + .Columns(i).Width
                    Next

                    For i = 4 To .Columns.Count - 1
                        .Columns(i).Width = 0
                        .Columns(i).Visible = False
                    Next

                    .ColumnHeader.Visible = False
                    .RowHeader.Visible = False

                End With
                ' Unlike the first spread, the second is only resized when it has rows, since
                ' Rows(0) is read just below.
                If SprCtrl2.ActiveSheet.RowCount > 0 Then
                    If SprCtrl2.Height > SprCtrl2.ActiveSheet.RowCount * SprCtrl2.ActiveSheet.Rows(0).Height Then


                        SprCtrl2.Width = iWidth + 20
                    Else
                        SprCtrl2.Width = iWidth + 25
                    End If
                    SprCtrl2.HorizontalScrollBarPolicy = ScrollBarPolicy.Never
                End If
            End If

        Catch ex As Exception
            ' The error is shown instead of rethrown, so the caller gets no sign that the layout
            ' was not applied.
            XtraMessageBox.Show(Util.FormatErrorMessage(ex, ErrorMsgFormat.Detailed), msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub


    ''' <summary>
    ''' Acts only when spread 1's active row equals ActRow. With KeyCheck False, it re-activates
    ''' column 2 of that row, keeps focus on spread 1 and sets KeyCheck. On the next call it moves
    ''' to row 0, column 2 of spread 2 and clears KeyCheck. When DonotGo is True it instead focuses
    ''' btn and leaves KeyCheck set, so later calls keep going to the button. btn is only needed
    ''' when DonotGo is True.
    ''' </summary>
    Public Shared Sub ChangeFocus(ByVal SprCtrl1 As FpSpread, ByVal SprCtrl2 As FpSpread, ByVal ActRow As Short, Optional ByVal btn As SimpleButton = Nothing, Optional ByVal DonotGo As Boolean = False)
        Try
            If SprCtrl1.ActiveSheet.ActiveRowIndex = ActRow Then
                If KeyCheck Then
                    If DonotGo Then
                        btn.Focus()
                    Else
                        SprCtrl2.ActiveSheet.SetActiveCell(0, 2)
                        SprCtrl2.Focus()
                        KeyCheck = False
                    End If
                Else
                    SprCtrl1.ActiveSheet.SetActiveCell(ActRow, 2)
                    SprCtrl1.Focus()
                    KeyCheck = True
                End If
            End If

        Catch ex As Exception
            XtraMessageBox.Show(Util.FormatErrorMessage(ex, ErrorMsgFormat.Detailed), msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try

    End Sub

    ''' <summary>
    ''' Works on spread 2's active row. On row 0, when spread 1 is a different control by Name, it
    ''' shift-tabs back to column 2 of spread 1's last row. On the row five before the end, it tabs
    ''' to Btn. Example: with 12 rows that is index 7. KeyCheckMovePN alternates, so the move is
    ''' tried only on every second call, and other rows just flip the flag.
    ''' </summary>
    Public Shared Sub MoveToPreviousAndNext(ByVal SprCtrl1 As FpSpread, ByVal SprCtrl2 As FpSpread, ByVal Btn As SimpleButton, ByVal e As System.Windows.Forms.KeyEventArgs)
        Try

            With SprCtrl2.ActiveSheet
                If KeyCheckMovePN Then
                    ' Passing the same spread as both arguments disables the backward move,
                    ' leaving only the jump to Btn.
                    If .ActiveRowIndex = 0 And SprCtrl1.Name <> SprCtrl2.Name Then
                        Util.MoveFocus4ShiftTab(SprCtrl2, 0, 2, SprCtrl1, SprCtrl1.ActiveSheet.RowCount - 1, 2, e)
                    ElseIf .ActiveRowIndex = .RowCount - 5 Then
                        Util.MoveFocus4TabOrder(SprCtrl2, .ActiveRowIndex, 2, Btn, e)

                    End If
                    KeyCheckMovePN = False
                Else
                    KeyCheckMovePN = True
                End If
            End With

        Catch ex As Exception
            XtraMessageBox.Show(Util.FormatErrorMessage(ex, ErrorMsgFormat.Detailed), msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    ''' <summary>
    ''' On the last row of spread 1, it moves focus to row 0, column 2 of spread 2 through
    ''' Util.MoveFocus4TabOrder, passing e along. Example: with 8 rows this fires at index 7.
    ''' KeyCheckMove limits it to alternate calls.
    ''' </summary>
    Public Shared Sub MoveToNext(ByVal SprCtrl1 As FpSpread, ByVal SprCtrl2 As FpSpread, ByVal e As System.Windows.Forms.KeyEventArgs)
        Try
            With SprCtrl1.ActiveSheet
                If KeyCheckMove Then
                    If .ActiveRowIndex = .RowCount - 1 Then
                        Util.MoveFocus4TabOrder(SprCtrl1, .ActiveRowIndex, 2, SprCtrl2, 0, 2, e)
                    End If
                    KeyCheckMove = False
                Else
                    KeyCheckMove = True
                End If
            End With

        Catch ex As Exception
            XtraMessageBox.Show(Util.FormatErrorMessage(ex, ErrorMsgFormat.Detailed), msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    ''' <summary>
    ''' Looks one row ahead. If the next row's column 0 key, trimmed and upper-cased, is
    ''' CREATIONDATE, focus jumps to btn on alternate calls, so the creation date row is passed over
    ''' from the keyboard.
    ''' </summary>
    Public Shared Sub FocusToButton(ByVal SprCtrl1 As FpSpread, ByVal btn As SimpleButton)
        Try
            If UCase(Trim(SprCtrl1.ActiveSheet.Cells(SprCtrl1.ActiveSheet.ActiveRowIndex + 1, 0).Value)) = "CREATIONDATE" Then
                If KeyCheckDate Then
                    btn.Focus()
                    KeyCheckDate = False
                Else
                    KeyCheckDate = True
                End If
            End If

        Catch ex As Exception
            XtraMessageBox.Show(Util.FormatErrorMessage(ex, ErrorMsgFormat.Detailed), msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

#Region "ChechMandatory "
    ''' <summary>
    ''' Scans every row of spread 1, then spread 2 if it is given and visible. A row is required
    ''' when column 4 equals 1, and it fails when column 2 is Nothing or blank after trimming. The
    ''' first failure writes its column 1 caption into Lblctrl, focuses that spread, activates the
    ''' value cell and returns False. Because the catch falls through to Return True, an exception
    ''' during the scan also yields True.
    ''' </summary>
    Public Shared Function checkMandatory(ByRef Lblctrl As Label, ByRef Spctrl1 As FpSpread, Optional ByRef Spctrl2 As FpSpread = Nothing) As Boolean
        Try
            Dim s1, s2 As SheetView
            s1 = Spctrl1.ActiveSheet

            For CntRows = 0 To s1.RowCount - 1
                If s1.Cells(CntRows, 4).Value = 1 Then
                    If s1.Cells(CntRows, 2).Value Is Nothing Or Trim(s1.Cells(CntRows, 2).Value) = "" Then
                        Lblctrl.Text = "Enter a valid input in " & s1.Cells(CntRows, 1).Text
                        Spctrl1.Focus()
                        Spctrl1.ActiveSheet.SetActiveCell(CntRows, 2)
                        Return False
                    End If
                End If
            Next
            s1 = Nothing
            If Not Spctrl2 Is Nothing Then
                If Spctrl2.Visible Then
                    s2 = Spctrl2.ActiveSheet
                    For CntRows = 0 To s2.RowCount - 1
                        If s2.Cells(CntRows, 4).Value = 1 Then
                            If s2.Cells(CntRows, 2).Value Is Nothing Or Trim(s2.Cells(CntRows, 2).Value) = "" Then
                                Lblctrl.Text = "Enter a valid input in " & s2.Cells(CntRows, 1).Text
                                Spctrl2.Focus()
                                Spctrl2.ActiveSheet.SetActiveCell(CntRows, 2)
                                Return False
                            End If
                        End If
                    Next
                    s2 = Nothing
                End If
            End If


        Catch ex As Exception
            XtraMessageBox.Show(Util.FormatErrorMessage(ex, ErrorMsgFormat.Detailed), msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
        Return True
    End Function


    ''' <summary>
    ''' Same scan as the Label overload, but for a DevExpress LabelControl. DBNull values also count
    ''' as empty, and ShowRow scrolls the failing row to the top of the view.
    ''' </summary>
    Public Shared Function checkMandatory(ByRef Lblctrl As LabelControl, ByRef Spctrl1 As FpSpread, Optional ByRef Spctrl2 As FpSpread = Nothing) As Boolean
        Try
            Dim s1, s2 As SheetView
            s1 = Spctrl1.ActiveSheet

            For CntRows = 0 To s1.RowCount - 1
                If s1.Cells(CntRows, 4).Value = 1 Then
                    ' OrElse stops at the first match, so Trim is never handed a DBNull value.
                    If IsDBNull(s1.Cells(CntRows, 2).Value) OrElse s1.Cells(CntRows, 2).Value Is Nothing OrElse Trim(s1.Cells(CntRows, 2).Value) = "" Then
                        Lblctrl.Text = "Enter a valid input in " & s1.Cells(CntRows, 1).Text
                        Spctrl1.Focus()
                        Spctrl1.ActiveSheet.SetActiveCell(CntRows, 2)
                        Spctrl1.ShowRow(0, CntRows, VerticalPosition.Top)
                        Return False
                    End If
                End If
            Next
            s1 = Nothing
            If Not Spctrl2 Is Nothing Then
                If Spctrl2.Visible Then
                    s2 = Spctrl2.ActiveSheet
                    For CntRows = 0 To s2.RowCount - 1
                        If s2.Cells(CntRows, 4).Value = 1 Then
                            ' DBNull has its own branch for spread 2, but it gives the same
                            ' message, focus and False as the blank check below.
                            If IsDBNull(s2.Cells(CntRows, 2).Value) Then
                                Lblctrl.Text = "Enter a valid input in " & s2.Cells(CntRows, 1).Text
                                Spctrl2.Focus()
                                Spctrl2.ActiveSheet.SetActiveCell(CntRows, 2)
                                Spctrl2.ShowRow(0, CntRows, VerticalPosition.Top)
                                Return False
                            ElseIf s2.Cells(CntRows, 2).Value Is Nothing Or Trim(s2.Cells(CntRows, 2).Value) = "" Then
                                Lblctrl.Text = "Enter a valid input in " & s2.Cells(CntRows, 1).Text
                                Spctrl2.Focus()
                                Spctrl2.ActiveSheet.SetActiveCell(CntRows, 2)
                                Spctrl2.ShowRow(0, CntRows, VerticalPosition.Top)
                                Return False
                            End If
                        End If
                    Next
                    s2 = Nothing
                End If
            End If


        Catch ex As Exception
            XtraMessageBox.Show(Util.FormatErrorMessage(ex, ErrorMsgFormat.Detailed), msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Checks only row Rownum. The row is required when column 4 is 1, or when it is row 0 and its
    ''' caption contains "Select", the row SetWidth highlights. For type code 11 in column 5 it
    ''' tests the cell's Tag instead of its Value. On failure it sets the message, activates column
    ''' 2 and returns False.
    ''' </summary>
    Public Shared Function checkMandatory(ByRef Lblctrl As LabelControl, ByRef Spctrl1 As FpSpread, ByVal Rownum As Short) As Boolean
        Try
            Dim cellValue As String
            With Spctrl1.ActiveSheet
                If .Cells(Rownum, 4).Value = 1 Or (.Cells(Rownum, 1).Text.Contains("Select") And Rownum = 0) Then
                    If .Cells(Rownum, 5).Value = 11 Then
                        ' A Tag that was never set is Nothing, which VB's = treats as equal to "",
                        ' so that case also fails the check.
                        cellValue = .Cells(Rownum, 2).Tag

                        If cellValue = "" Then
                            Lblctrl.Text = "Enter a valid input in " & .Cells(Rownum, 1).Text
                            Spctrl1.ActiveSheet.SetActiveCell(Rownum, 2)
                            Spctrl1.Focus()
                            Return False
                        End If
                    Else
                        If .Cells(Rownum, 2).Value Is Nothing Or Trim(.Cells(Rownum, 2).Value) = "" Then
                            Lblctrl.Text = "Enter a valid input in " & .Cells(Rownum, 1).Text
                            Spctrl1.ActiveSheet.SetActiveCell(Rownum, 2)
                            Spctrl1.Focus()
                            Return False
                        End If
                    End If
                End If
            End With
        Catch ex As Exception
            XtraMessageBox.Show(Util.FormatErrorMessage(ex, ErrorMsgFormat.Detailed), msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
        Return True
    End Function
#End Region

#Region "Function to AddMasters / ClearMasters "
    ''' <summary>
    ''' Builds a Hashtable that maps each row's column 0 key to its value, reading spread 1 and then
    ''' spread 2 when it has rows. Rows whose value is Nothing or blank are left out, and type code
    ''' 11 contributes the Tag instead of the Value. Hashtable.Add throws on a duplicate or Nothing
    ''' key; the catch shows the error and the partly filled table is still returned.
    ''' </summary>
    Public Shared Function AddMasters(ByRef Spctrl1 As FpSpread, Optional ByRef Spctrl2 As FpSpread = Nothing) As Hashtable
        Dim arrMasters As Hashtable
        Try
            arrMasters = New Hashtable

            Dim s1 As SheetView = Spctrl1.ActiveSheet

            For CntRows = 0 To s1.RowCount - 1
                If Not s1.Cells(CntRows, 2).Value Is Nothing Then
                    If Not Trim(s1.Cells(CntRows, 2).Text) = "" Then
                        If s1.Cells(CntRows, 5).Value = 0 Then
                            ' Bumping the loop variable inside the For also skips the next row.
                            ' Example: if row 3 has type code 0, row 4 is never read and the next
                            ' row examined is 5.
                            CntRows += 1
                        ElseIf Not s1.Cells(CntRows, 5).Value = 11 Then
                            ' On row 0 the placeholder texts differ: "<AUTONUMBER>" adds nothing,
                            ' "<AUTO NUMBER>" adds the Tag, and any other text adds the Value.
                            If CntRows = 0 Then
                                If Not s1.Cells(CntRows, 2).Text = "<AUTONUMBER>" Then
                                    If s1.Cells(CntRows, 2).Text = "<AUTO NUMBER>" Then
                                        arrMasters.Add(s1.Cells(CntRows, 0).Value, s1.Cells(CntRows, 2).Tag)
                                    Else
                                        arrMasters.Add(s1.Cells(CntRows, 0).Value, s1.Cells(CntRows, 2).Value)
                                    End If
                                End If
                            Else
                                arrMasters.Add(s1.Cells(CntRows, 0).Value, s1.Cells(CntRows, 2).Value)
                            End If
                        Else

                            arrMasters.Add(s1.Cells(CntRows, 0).Value, s1.Cells(CntRows, 2).Tag)

                        End If
                    End If
                End If
            Next
            s1 = Nothing
            If Not Spctrl2 Is Nothing Then
                ' Spread 2 is read whenever it has rows, without the Visible test that
                ' checkMandatory and ClearMasters apply.
                If Spctrl2.ActiveSheet.RowCount > 0 Then
                    Dim s2 As SheetView = Spctrl2.ActiveSheet
                    For CntRows = 0 To s2.RowCount - 1
                        If Not s2.Cells(CntRows, 2).Value Is Nothing Then
                            ' Here the code 0 test comes before the blank test, so a code 0 row
                            ' skips its neighbour even when its own text is blank.
                            If s2.Cells(CntRows, 5).Value = 0 Then
                                CntRows += 1
                            ElseIf Not Trim(s2.Cells(CntRows, 2).Text) = "" Then
                                If Not s2.Cells(CntRows, 5).Value = 11 Then
                                    arrMasters.Add(s2.Cells(CntRows, 0).Value, s2.Cells(CntRows, 2).Value)
                                Else
                                    arrMasters.Add(s2.Cells(CntRows, 0).Value, s2.Cells(CntRows, 2).Tag)
                                End If
                            End If
                        End If
                    Next
                    s2 = Nothing
                End If
            End If

        Catch ex As Exception
            XtraMessageBox.Show(Util.FormatErrorMessage(ex, ErrorMsgFormat.Detailed), msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
        Return arrMasters

    End Function

    ''' <summary>
    ''' Resets column 2 of spread 1 from row Start and of spread 2 only when visible, and blanks
    ''' column 1 of spread 3 when it is given. Non-combo cells get an empty Value and Tag. The
    ''' function has no Return, so it always yields Nothing.
    ''' </summary>
    Public Shared Function ClearMasters(ByRef Spctrl1 As FpSpread, Optional ByRef Spctrl2 As FpSpread = Nothing, Optional ByVal Start As Short = 0, Optional ByVal Spctrl3 As FpSpread = Nothing) As Hashtable
        Try
            With Spctrl1.ActiveSheet
                For CntRows = Start To .RowCount - 1
                    If Not TypeOf .Cells(CntRows, 2).CellType Is ComboBoxCellType Then
                        .Cells(CntRows, 2).Value = ""
                        .Cells(CntRows, 2).Tag = ""
                    Else
                        ' Combo cells are not blanked; they take the value stored in column 6 of
                        ' the same row.
                        .Cells(CntRows, 2).Value = .Cells(CntRows, 6).Value
                    End If
                Next
            End With
            If Not Spctrl2 Is Nothing Then
                If Spctrl2.Visible Then
                    With Spctrl2.ActiveSheet
                        For CntRows = 0 To .RowCount - 1
                            If Not TypeOf .Cells(CntRows, 2).CellType Is ComboBoxCellType Then
                                .Cells(CntRows, 2).Value = ""
                                .Cells(CntRows, 2).Tag = ""
                            Else
                                .Cells(CntRows, 2).Value = .Cells(CntRows, 6).Value
                            End If
                        Next
                    End With
                End If
                ' SetDateandUser runs after the clearing, so nothing it writes is blanked by the
                ' loops above. It gets spread 2 when that has rows, visible or not, and spread 1
                ' otherwise.
                If (Spctrl2.ActiveSheet.RowCount = 0) Then
                    SetDateandUser(Spctrl1)
                Else
                    SetDateandUser(Spctrl2)
                End If
            Else
                SetDateandUser(Spctrl1)
            End If
            If Not Spctrl3 Is Nothing Then
                With Spctrl3.ActiveSheet
                    For CntRows = 0 To .RowCount - 1
                        .Cells(CntRows, 1).Value = ""
                    Next
                End With
            End If

        Catch ex As Exception
            XtraMessageBox.Show(Util.FormatErrorMessage(ex, ErrorMsgFormat.Detailed), msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Function
#End Region


End Class
