' Lets the user pick number series in a grid and reset their last bill numbers inside a
' caller-supplied connection and transaction. On load, the series are read from a stored procedure
' and ticked according to the YearEndNumberSeries table. Ticking happens in column 0, and column 3
' holds the series name. Process either records the ticked rows into HashSelect and closes, or
' runs the reset, depending on UpdForTempSave. Callers must set Transcon and Trans before showing
' the form, and can read ContinueToLoadYE and HashSelect afterwards.
Imports System.Windows.Forms
Imports DevExpress.XtraEditors
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports Fennoren.Win.Shopaid4Sql.Util

Public Class UpdateNumberseriesNew
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Set to True by the temp-save branch and by FormClosed, which lets the caller continue after
    ''' the form closes.
    ''' </summary>
    Public ContinueToLoadYE As Boolean
    Public Transcon As IDbConnection
    Public Trans As IDbTransaction
    ''' <summary>
    ''' When 1, Process only collects the selection into HashSelect and makes no database changes.
    ''' </summary>
    Public UpdForTempSave As Integer
    ''' <summary>
    ''' Created in Load and filled in the temp-save branch, keyed by series name (column 3 text)
    ''' with the column 0 value. It stays Nothing if Load exits early.
    ''' </summary>
    Public HashSelect As Hashtable

#Region "MessageBox"
    Private DevMessageBox As XtraMessageBox
    Private MsgHeader As String = "Update Last BillNumber"
#End Region

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Dispose()
    End Sub

    Private Sub btnProcess_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnProcess.Click
        Try

            Dim SeriesSelected As String
            Dim i As Integer
            Dim cnt As Integer
            Dim prm As MyParameterCollection
            ' Hashtable.Add throws on a repeated series name, and the Catch below reports that as
            ' an error message.
            If UpdForTempSave = 1 Then
                For i = 0 To sprSeries.ActiveSheet.Rows.Count - 1
                    ' A row counts as selected when Val of its column 0 value is nonzero, e.g. the
                    ' 1 written by Select All.
                    If Val(sprSeries.ActiveSheet.Cells(i, 0).Value) <> 0 Then
                        HashSelect.Add(sprSeries.ActiveSheet.Cells(i, 3).Text, sprSeries.ActiveSheet.Cells(i, 0).Value)
                    End If
                Next
                ContinueToLoadYE = True
                Me.Close()
                Exit Sub
            End If
            cnt = 0
            For i = 0 To sprSeries.ActiveSheet.RowCount - 1
                If Val(sprSeries.ActiveSheet.Cells(i, 0).Value) <> 0 Then

                    ' Builds a quoted, comma-separated list for the event log. With series A and B
                    ' ticked, it becomes 'A','B'.
                    If cnt >= 1 Then
                        SeriesSelected = SeriesSelected & ","
                    End If
                    SeriesSelected = SeriesSelected & "'" & sprSeries.ActiveSheet.Cells(i, 3).Value & "'"
                    prm = New MyParameterCollection
                    prm.Add(New MyParameter("@Series", sprSeries.ActiveSheet.Cells(i, 3).Value))
                    prm.Add(New MyParameter("@User", Util.UserName))
                    ' Each selected series gets the stored procedure call, tagged with the current
                    ' user, on the same connection and transaction the caller supplied.
                    Util.GetDataSet4SP("dsp_UpdNumberSeries", prm, Transcon, Trans)
                    ' Single quotes in the series name are doubled so the name stays a valid SQL
                    ' string literal, e.g. O'Neil becomes O''Neil.
                    Util.Update("NumberSeries4Terminal", "LastbillNo=0", Transcon, Trans, "SeriesName = '" & Replace(CStr(sprSeries.ActiveSheet.Cells(i, 3).Value), "'", "''") & "'", Nothing)
                    Util.Update("NumberSeries4Terminal", "LastbillNo=0", Transcon, Trans, "SeriesName = '" & Replace(CStr(sprSeries.ActiveSheet.Cells(i, 3).Value), "'", "''") & "'", Nothing)
                    cnt = cnt + 1
                End If
            Next

            ' If no row was ticked, SeriesSelected is still Nothing. VB compares that as equal to
            ' "", so the user is sent back to the first cell and no log entry is written.
            If SeriesSelected = "" Then
                DevMessageBox.Show(Me, "Select atleast one Series to Update Last Bill Number", MsgHeader, MessageBoxButtons.OK, MessageBoxIcon.Information)
                sprSeries.ActiveSheet.SetActiveCell(0, 0)
                sprSeries.Focus()
                Exit Sub
            End If
            If SeriesSelected.ToString.Trim <> "" Then
                ' Logs event 13 once, listing every series that was reset.
                Util.WriteEventLogMaster(13, 0, 0, "", Nothing, Nothing, "Initialized Series are : " & SeriesSelected, "Selected Series Initialized.", Nothing, Nothing)
            End If
            DevMessageBox.Show(Me, "Last Bill Number Updated Successfully.", MsgHeader, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Me.Dispose()
        Catch ex As Exception
            DevMessageBox.Show(Me, Util.FormatErrorMessage(ex, ErrorMsgFormat.Detailed), MsgHeader, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    Private Sub chkSelAll_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkSelAll.CheckedChanged
        Try
            Dim i As Integer
            ' Writes 1 or 0 into column 0 of every row, which the selection test in Process reads
            ' back through Val.
            If chkSelAll.Checked = True Then
                For i = 0 To sprSeries.ActiveSheet.RowCount - 1
                    sprSeries.ActiveSheet.Cells(i, 0).Value = 1
                Next
            Else
                For i = 0 To sprSeries.ActiveSheet.RowCount - 1
                    sprSeries.ActiveSheet.Cells(i, 0).Value = 0
                Next
            End If
        Catch ex As Exception
            DevMessageBox.Show(Me, Util.FormatErrorMessage(ex, ErrorMsgFormat.Detailed), MsgHeader, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    Private Sub UpdateNumberseriesNew_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Any way of closing the form marks the caller as free to continue, not just a successful
        ' Process.
        Me.ContinueToLoadYE = True
    End Sub

    Private Sub UpdNumberseries_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            Dim cnt As Integer
            Dim prm As MyParameterCollection
            Dim DScheck As DataSet
            prm = New MyParameterCollection

            Dim ds As New DataSet
            ' The stored procedure runs on the caller's transaction. If it returns no rows, the
            ' form disposes itself before HashSelect is created.
            ds = Util.GetDataSet4SP("dsp_Numberseries", prm, Transcon, Trans)
            If ds.Tables(0).Rows.Count <= 0 Then
                Me.Dispose()
                Exit Sub
            End If
            sprSeries.DataSource = ds
            ' Columns 1 through the last are locked and unfocusable, so column 0 is the only cell
            ' the user can change.
            sprSeries.ActiveSheet.Columns(1, sprSeries.ActiveSheet.ColumnCount - 1).Locked = True
            sprSeries.ActiveSheet.Columns(1, sprSeries.ActiveSheet.ColumnCount - 1).CanFocus = False
            sprSeries.ActiveSheet.Columns(0).Width = 60
            sprSeries.ActiveSheet.Columns(1).Width = 250
            sprSeries.ActiveSheet.Columns(2).Width = 109

            HashSelect = New Hashtable

            Dim HD4YEN As New Hashtable
            DScheck = New DataSet
            ' This query is run with Nothing instead of Transcon and Trans.
            DScheck = Util.GetDataSet4Query("select * from YearEndNumberSeries", Nothing)

            If DScheck.Tables.Count > 0 Then
                If DScheck.Tables(0).Rows.Count > 0 Then
                    For cnt = 0 To DScheck.Tables(0).Rows.Count - 1
                        ' Only a LastBillNo that reads TRUE after trimming, ignoring case,
                        ' pre-ticks a series. For example, " true " gives True, while "1" or "yes"
                        ' gives False.
                        HD4YEN.Add(DScheck.Tables(0).Rows(cnt)("SeriesName").ToString, IIf(DScheck.Tables(0).Rows(cnt)("LastBillNo").Trim.ToString.ToUpper = "TRUE", True, False))
                    Next
                End If
            End If

            If HD4YEN.Count > 0 Then
                For cnt = 0 To sprSeries.ActiveSheet.Rows.Count - 1
                    ' Grid rows are matched to YearEndNumberSeries by exact series-name text in
                    ' column 3, and rows with no match keep their original column 0 value.
                    If HD4YEN.Contains(sprSeries.ActiveSheet.Cells(cnt, 3).Text) Then
                        sprSeries.ActiveSheet.Cells(cnt, 0).Value = HD4YEN(sprSeries.ActiveSheet.Cells(cnt, 3).Text)
                    End If
                Next
            End If
        Catch ex As Exception
            DevMessageBox.Show(Me, Util.FormatErrorMessage(ex, ErrorMsgFormat.Detailed), MsgHeader, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    Private Sub sprSeries_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles sprSeries.Enter
        ' Enter and Leave are paired so the grid's focus indicator is set on entry and reset on
        ' exit.
        Util.SetFocusIndicator(sprSeries)
    End Sub

    Private Sub sprSeries_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles sprSeries.Leave
        Util.ReSetFocusIndicator(sprSeries)
    End Sub

End Class
