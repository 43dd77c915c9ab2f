' Holds two shared helpers of the Util class. One finds a field-layout row in the cached auto-list
' master table by a filter expression and copies its columns into a MALStruct. The other checks
' whether transaction data exists for the current month. If it does not, it opens the MonthEnd
' form modally, passes its start date through Globe, and reads the result back from the
' Globe.TerminateMonthEnd flag.
Imports DevExpress.Utils
Imports DevExpress.Utils.Drawing
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports Fennoren.DShopaid.Data4Sql
Imports Fennoren.Win.Shopaid
Imports Fennoren.Win.DShopaid
Imports System.Net.Mail
Imports System.Web.Mail
Imports System.Management
Imports Fennoren.Win.Shopaid.ControlLibrary


Partial Public Class Util

    Public Shared Function GetAutoliststruct(ByVal criteria As String) As MALStruct
        ' criteria is a DataTable filter expression; only the first match is read, and no match
        ' makes sr(0) throw IndexOutOfRangeException. The layouts are read once, when first wanted.
        If DsMasterautolist Is Nothing Then GetMasterAutolistInDataset(UserCon)
        Dim sr As DataRow() = DsMasterautolist.Tables(0).Select(criteria)
        Dim myMALStruct As New MALStruct
        With myMALStruct
            ' Each column value is an Object assigned to a typed struct member, so the conversion
            ' happens at run time and a value that cannot convert throws.
            .CustomizeFieldOrder = sr(0)("CustomizeFieldOrder")
            .DefaultFieldCaption = sr(0)("DefaultFieldCaption")
            .DefaultSearchMode = sr(0)("DefaultSearchMode")
            .DefaultVisibility = sr(0)("DefaultVisibility")
            .DefaultWidth = sr(0)("DefaultWidth")
            .FieldCaption = sr(0)("FieldCaption")
            .FieldId = sr(0)("FieldId")
            .FieldName = sr(0)("FieldName")
            .FieldOrder = sr(0)("FieldOrder")
            .FormId = sr(0)("FormId")
            .IsHide = sr(0)("IsHide")
            .SearchMode = sr(0)("SearchMode")
            .UpdAutolist = sr(0)("UpdAutolist")
            .Visible = sr(0)("Visible")
            .Width = sr(0)("Width")
        End With
        Return myMALStruct
    End Function
    Public Shared Function MonthEndProcedure4FormDisplay(ByVal frm As System.Windows.Forms.Form, ByVal bSelYearEndDB As Boolean, _
                                                         Optional ByVal GrpDbInfo As System.Windows.Forms.Control = Nothing, _
                                                         Optional ByVal LastDayEndDate As Date = #12:00:00 AM#) As Boolean

        Dim dbcon As IDbConnection
        Dim tempdate, dDate, curDate As Date
        Try
            dbcon = UserCon
            ' Builds the first day of the current month from its year and month parts, so the
            ' result does not depend on the current culture.
            curDate = GetDate(Nothing, Nothing, "")
            ' When the current month's transactions already exist, no prompt is shown and the
            ' method returns True at once.
            If Not (ProductTrans.IsMonthTransExists(New Date(curDate.Year, curDate.Month, 1), dbcon)) Then
                ' 01/01/2000 reads the same day-first or month-first, so it marks "no last day-end
                ' date" in any culture.
                If Not IsDate(LastDayEndDate) Or (LastDayEndDate = CDate("01/01/2000")) Then
                    tempdate = dDate
                Else
                    tempdate = LastDayEndDate
                End If

                ' The start date goes through Globe so the MonthEnd form can read it once it is
                ' shown.
                Globe.StartDate4MonthEnd = tempdate
                ' Any earlier instance is disposed and a new form is built, so the dialog opens
                ' with fresh state and the new bSelYearEndDB and GrpDbInfo values.
                If FrmMonthEnd IsNot Nothing Then FrmMonthEnd.Dispose()
                FrmMonthEnd = New MonthEnd
                FrmMonthEnd.bSelYearEndDB = bSelYearEndDB
                FrmMonthEnd.GrpDbInfo = GrpDbInfo
                FrmMonthEnd.lblHeader.Text = ""
                FrmMonthEnd.lblHeader.Text = "Transaction Data for the Current Running Month is not Found" & vbCrLf & "Do you want Create it Now?"
                ApplyTheme(FrmMonthEnd, 1, Nothing, False, False)
                FrmMonthEnd.ShowDialog()
                ' FrmMonthEnd stays referenced after the dialog closes, so Cancel is re-enabled in
                ' case it was left disabled.
                If Not FrmMonthEnd.btnCancel.Enabled Then FrmMonthEnd.btnCancel.Enabled = True
                ' TerminateMonthEnd acts as a one-shot signal from the form. It is cleared here so
                ' the next call starts unset, and when set it makes the method return False; a
                ' normal close returns True.
                If Globe.TerminateMonthEnd Then
                    Globe.TerminateMonthEnd = False
                    Return False
                End If
                Return True
            Else : Return True
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function

End Class
