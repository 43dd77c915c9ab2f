' Shows a month-end confirmation form: a two-row grid with read-only last-operation and system
' dates, plus OK and Cancel buttons. OK hands the form, bSelYearEndDB and GrpDbInfo to
' Util.MonthEndProcedure4Form. Cancel or a False result sets the shared TerminateMonthEnd flag.
Imports System.Windows.Forms
Imports DevExpress.XtraEditors

Public Class MonthEnd

#Region "constant ...."
    Dim DevExMessageBox As XtraMessageBox
    ''' <summary>
    ''' Row and column indices into sprMonthEnd's active sheet: row 0 is the last operation date,
    ''' row 1 the system date; column 0 holds captions, column 1 values.
    ''' </summary>
    Const SPRMONTHEND_ROW_LASTOPRDATE As Integer = 0
    Const SPRMONTHEND_ROW_SYSDATE As Integer = 1
    Const SPRMONTHEND_COL_CAP As Integer = 0
    Const SPRMONTHEND_COL_VAL As Integer = 1
#End Region


#Region "Variables Declaration"
    ''' <summary>
    ''' Passed unchanged to the month-end procedure on OK, so the caller should set both before the
    ''' user clicks OK.
    ''' </summary>
    Public bSelYearEndDB As Boolean
    Public GrpDbInfo As Control
#End Region


    Private Sub Form1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Click

    End Sub

    Private Sub MonthEnd_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Util.ReSetFocusIndicator(sprMonthEnd)

            '*****readonly values*****

            sprMonthEnd.ActiveSheet.Cells(SPRMONTHEND_ROW_LASTOPRDATE, SPRMONTHEND_COL_CAP).Locked = True
            ' Locking plus disabling focus makes both rows display-only.
            sprMonthEnd.ActiveSheet.Cells(SPRMONTHEND_ROW_LASTOPRDATE, SPRMONTHEND_COL_VAL).Locked = True
            sprMonthEnd.ActiveSheet.Cells(SPRMONTHEND_ROW_LASTOPRDATE, SPRMONTHEND_COL_CAP).CanFocus = False
            sprMonthEnd.ActiveSheet.Cells(SPRMONTHEND_ROW_LASTOPRDATE, SPRMONTHEND_COL_VAL).CanFocus = False

            sprMonthEnd.ActiveSheet.Cells(SPRMONTHEND_ROW_SYSDATE, SPRMONTHEND_COL_CAP).Locked = True
            sprMonthEnd.ActiveSheet.Cells(SPRMONTHEND_ROW_SYSDATE, SPRMONTHEND_COL_VAL).Locked = True
            sprMonthEnd.ActiveSheet.Cells(SPRMONTHEND_ROW_SYSDATE, SPRMONTHEND_COL_CAP).CanFocus = False
            sprMonthEnd.ActiveSheet.Cells(SPRMONTHEND_ROW_SYSDATE, SPRMONTHEND_COL_VAL).CanFocus = False

            sprMonthEnd.ActiveSheet.Cells(SPRMONTHEND_ROW_LASTOPRDATE, SPRMONTHEND_COL_VAL).Text = Format(StartDate4MonthEnd, "dd/MM/yy")
            ' The date-time is turned into a string and split on spaces; only the first piece is
            ' parsed back with CDate, so this relies on the date coming before the first space.
            Dim vtSysDates As Object = Split(CStr(Util.GetDateTime(Nothing, Nothing)), " ")

            sprMonthEnd.ActiveSheet.Cells(SPRMONTHEND_ROW_SYSDATE, SPRMONTHEND_COL_VAL).Text = Format(CDate(vtSysDates(0)), "dd/MM/yy")
            '*****readonly values*****

        Catch ex As Exception
            DevExMessageBox.Show(Util.FormatErrorMessage(ex, ErrorMsgFormat.Detailed), msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

 
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Hides rather than closes, so the caller can still read the form after Cancel.
        TerminateMonthEnd = True
        Me.Hide()
    End Sub

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        Try
            ' Only a False result sets TerminateMonthEnd, and the form stays shown either way; an
            ' exception leaves the flag unchanged.
            If Util.MonthEndProcedure4Form(Me, bSelYearEndDB, GrpDbInfo) = False Then
                TerminateMonthEnd = True
            End If
        Catch ex As Exception
            DevExMessageBox.Show(Util.FormatErrorMessage(ex, ErrorMsgFormat.Detailed), msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try


    End Sub
End Class
