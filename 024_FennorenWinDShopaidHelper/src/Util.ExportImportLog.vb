Imports System.Management
Imports System.Windows.Forms
Imports Fennoren.Win.ShopaidException
Imports System.Drawing.Printing
Imports System.Data.SqlClient
Imports System.Data
Imports Microsoft.VisualBasic
Imports DevExpress.XtraEditors

Partial Public Class Util

#Region "maintenance functions"

    '''added on 2010-11-29
    ''' <summary>
    '''  this function is added to remove informations on export/import logs and sync error logs on every every new year and on every month 1
    ''' </summary>
    Public Shared Function ClearExportImportLog(ByVal Mdate As Date, ByVal Con As IDbConnection, ByVal Trans As IDbTransaction) As Object
        Dim DS As DataSet
        Dim i As Integer
        Dim Mycount As Integer
        Dim oDate As Date
        Try
            ' One row per TransactionMode, holding that mode's latest TransactionDate.
            DS = GetDataSet4Query("Select  TransactionMode,Max(TransactionDate) as TransactionDate From exportimportlog group By TransactionMode", Con, Trans)
            If DS.Tables(0).Rows.Count > 0 Then
                For i = 0 To DS.Tables(0).Rows.Count - 1
                    oDate = CDate(DS.Tables(0).Rows(i).Item(1))
                    Mycount = CInt(DS.Tables(0).Rows(i).Item(0))
                    ' Year and month are compared together, so rows of earlier years count as older.
                    If Year(oDate) = Year(Mdate) AndAlso Month(oDate) = Month(Mdate) Then
                        Delete("exportimportlog", Con, Trans, "year(TransactionDate)*12+month(TransactionDate)<" & (Year(Mdate) * 12 + Month(Mdate)))
                    Else
                        ' The date literal is month-first, so deletion depends on the server
                        ' reading dates that way.
                        Delete("exportimportlog", Con, Trans, "TransactionDate<'" & Format(Mdate, "MM/dd/yy") & "'")

                    End If

                Next
            End If

            ' This runs whatever the export log held. Rows from months before Mdate's month,
            ' in any earlier year too, are deleted.
            Delete("syncerrorlog", Con, Trans, "year(ErrDate)*12+month(ErrDate)<" & (Year(Mdate) * 12 + Month(Mdate)))
        Catch ex As Exception
            ' Errors are shown and not rethrown. The caller's transaction is left for the caller
            ' to commit or roll back.
            XtraMessageBox.Show(FormatErrorMessage(ex, ErrorMsgFormat.Shopaid), MsgHeader, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Function

#End Region


End Class
