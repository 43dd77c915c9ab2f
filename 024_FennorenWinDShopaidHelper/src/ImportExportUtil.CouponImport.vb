' Imports a DataTable of coupon master rows into the database, saving one Coupon per row as either
' an edit of an existing coupon or a new one. CouponMasterImport opens its own transaction on the
' given connection for each row. It tries to load the existing coupon by its CouponType and falls
' back to a new Coupon when CouponNotFoundException is raised. Columns absent from the table are
' gathered while the first row is handled and reported once through WriteErrorDescription under
' the CouponMaster sync table name. Any other exception is logged through
' UpdateErrorDescInSyncErrorLog, rolls back the open row transaction, is shown to the user and
' ends the import with False.
Imports System.Data.SqlClient
Imports Fennoren.DShopAid
Imports DevExpress.XtraEditors
Imports Fennoren.DShopAid.Data4Sql
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports DevExpress.XtraBars
Imports FarPoint.Excel
Imports System.Net.Mail
Imports System.Text
Imports System.Xml.Serialization

Partial Public Class ImportExportUtil

#Region "CouponMasterImport"
    ''' <summary>
    ''' Returns True once every row has been committed, or False at the first failing row. Rows
    ''' committed before that failure stay saved, because each row has its own transaction. The
    ''' trans argument is replaced with a fresh transaction on each pass. An empty table returns
    ''' True without opening any transaction.
    ''' </summary>
    Private Function CouponMasterImport(ByVal dt As DataTable, ByVal Transdate As String, ByVal con As IDbConnection, ByVal trans As IDbTransaction, Optional ByVal TransDateTime As Date = Nothing) As Boolean
        Dim objCoupon As Coupon
        ' Name under which missing columns and import errors are recorded in the sync logs.
        Dim SyncTablename As String = "CouponMaster"
        ' Collects the missing column names as a comma-terminated list, filled only while the
        ' first row is handled.
        Dim sb As StringBuilder = New StringBuilder
        Dim i As Integer
        Try
            For i = 0 To dt.Rows.Count - 1

                ' Each row gets its own transaction on the shared connection, so a failing row
                ' rolls back only its own changes.
                trans = con.BeginTransaction

                Try

                    ' Looks up the existing coupon with a filter built from the numeric value of
                    ' CouponType. For example, Val turns "7" into 7, giving "CouponType=7", and
                    ' turns text with no leading digits into 0.
                    objCoupon = New Coupon("CouponType=" & Val(dt.Rows(i).Item("CouponType")), con, trans, True)

                    ' A column is copied only if the table has it and the row value is not DBNull,
                    ' so a null cell leaves the loaded coupon's value unchanged. A missing column
                    ' is noted only when i is 0, since every row shares the same columns, so each
                    ' name is listed once.
                    If dt.Columns.Contains("CouponType") Then
                        If Not IsDBNull(dt.Rows(i).Item("CouponType")) Then objCoupon.CouponType = dt.Rows(i).Item("CouponType")
                    Else
                        If i = 0 Then
                            sb.Append("CouponType,")
                        End If
                    End If
                    If dt.Columns.Contains("CouponDecription") Then
                        If Not IsDBNull(dt.Rows(i).Item("CouponDecription")) Then objCoupon.CouponDecription = dt.Rows(i).Item("CouponDecription")
                    Else
                        If i = 0 Then
                            sb.Append("CouponDecription,")
                        End If
                    End If
                    If dt.Columns.Contains("Abbrevation") Then
                        If Not IsDBNull(dt.Rows(i).Item("Abbrevation")) Then objCoupon.Abbrevation = dt.Rows(i).Item("Abbrevation")
                    Else
                        If i = 0 Then
                            sb.Append("Abbrevation,")
                        End If
                    End If
                    If dt.Columns.Contains("CompanyCommissionPer") Then
                        If Not IsDBNull(dt.Rows(i).Item("CompanyCommissionPer")) Then objCoupon.CompanyCommissionPer = dt.Rows(i).Item("CompanyCommissionPer")
                    Else
                        If i = 0 Then
                            sb.Append("CompanyCommissionPer,")
                        End If
                    End If
                    If dt.Columns.Contains("Isactive") Then
                        If Not IsDBNull(dt.Rows(i).Item("Isactive")) Then objCoupon.Isactive = dt.Rows(i).Item("Isactive")
                    Else
                        If i = 0 Then
                            sb.Append("Isactive,")
                        End If
                    End If
                    If dt.Columns.Contains("CreationDate") Then
                        If Not IsDBNull(dt.Rows(i).Item("CreationDate")) Then objCoupon.CreationDate = dt.Rows(i).Item("CreationDate")
                    Else
                        If i = 0 Then
                            sb.Append("CreationDate,")
                        End If
                    End If
                    If dt.Columns.Contains("CreatedbyUser") Then
                        If Not IsDBNull(dt.Rows(i).Item("CreatedbyUser")) Then objCoupon.CreatedbyUser = dt.Rows(i).Item("CreatedbyUser")
                    Else
                        If i = 0 Then
                            sb.Append("CreatedbyUser,")
                        End If
                    End If
                    If dt.Columns.Contains("ModifiedDate") Then
                        If Not IsDBNull(dt.Rows(i).Item("ModifiedDate")) Then objCoupon.ModifiedDate = dt.Rows(i).Item("ModifiedDate")
                    Else
                        If i = 0 Then
                            sb.Append("ModifiedDate,")
                        End If
                    End If
                    If dt.Columns.Contains("ModifiedbyUser") Then
                        If Not IsDBNull(dt.Rows(i).Item("ModifiedbyUser")) Then objCoupon.ModifiedbyUser = dt.Rows(i).Item("ModifiedbyUser")
                    Else
                        If i = 0 Then
                            sb.Append("ModifiedbyUser,")
                        End If
                    End If

                    ' Reports the missing column list once per import inside the first row's
                    ' transaction. For example, it reports "Abbrevation,Isactive," when those two
                    ' columns are absent. It is called even when sb is empty.
                    If i = 0 Then
                        WriteErrorDescription(sb, SyncTablename, con, trans, TransDateTime)
                    End If
                    ' Saves the edited existing coupon within this row's transaction.
                    objCoupon.Update()

                Catch ex As CouponNotFoundException

                    ' The row is treated as a new coupon, bound to the same connection and row
                    ' transaction.
                    objCoupon = New Coupon(con, trans)

                    ' Uses the same copy rules as the update path: absent columns and DBNull cells
                    ' are skipped, and missing names are recorded only for the first row.
                    If dt.Columns.Contains("CouponType") Then
                        If Not IsDBNull(dt.Rows(i).Item("CouponType")) Then objCoupon.CouponType = dt.Rows(i).Item("CouponType")
                    Else
                        If i = 0 Then
                            sb.Append("CouponType,")
                        End If
                    End If
                    If dt.Columns.Contains("CouponDecription") Then
                        If Not IsDBNull(dt.Rows(i).Item("CouponDecription")) Then objCoupon.CouponDecription = dt.Rows(i).Item("CouponDecription")
                    Else
                        If i = 0 Then
                            sb.Append("CouponDecription,")
                        End If
                    End If
                    If dt.Columns.Contains("Abbrevation") Then
                        If Not IsDBNull(dt.Rows(i).Item("Abbrevation")) Then objCoupon.Abbrevation = dt.Rows(i).Item("Abbrevation")
                    Else
                        If i = 0 Then
                            sb.Append("Abbrevation,")
                        End If
                    End If
                    If dt.Columns.Contains("CompanyCommissionPer") Then
                        If Not IsDBNull(dt.Rows(i).Item("CompanyCommissionPer")) Then objCoupon.CompanyCommissionPer = dt.Rows(i).Item("CompanyCommissionPer")
                    Else
                        If i = 0 Then
                            sb.Append("CompanyCommissionPer,")
                        End If
                    End If
                    If dt.Columns.Contains("Isactive") Then
                        If Not IsDBNull(dt.Rows(i).Item("Isactive")) Then objCoupon.Isactive = dt.Rows(i).Item("Isactive")
                    Else
                        If i = 0 Then
                            sb.Append("Isactive,")
                        End If
                    End If
                    If dt.Columns.Contains("CreationDate") Then
                        If Not IsDBNull(dt.Rows(i).Item("CreationDate")) Then objCoupon.CreationDate = dt.Rows(i).Item("CreationDate")
                    Else
                        If i = 0 Then
                            sb.Append("CreationDate,")
                        End If
                    End If
                    If dt.Columns.Contains("CreatedbyUser") Then
                        If Not IsDBNull(dt.Rows(i).Item("CreatedbyUser")) Then objCoupon.CreatedbyUser = dt.Rows(i).Item("CreatedbyUser")
                    Else
                        If i = 0 Then
                            sb.Append("CreatedbyUser,")
                        End If
                    End If
                    If dt.Columns.Contains("ModifiedDate") Then
                        If Not IsDBNull(dt.Rows(i).Item("ModifiedDate")) Then objCoupon.ModifiedDate = dt.Rows(i).Item("ModifiedDate")
                    Else
                        If i = 0 Then
                            sb.Append("ModifiedDate,")
                        End If
                    End If
                    If dt.Columns.Contains("ModifiedbyUser") Then
                        If Not IsDBNull(dt.Rows(i).Item("ModifiedbyUser")) Then objCoupon.ModifiedbyUser = dt.Rows(i).Item("ModifiedbyUser")
                    Else
                        If i = 0 Then
                            sb.Append("ModifiedbyUser,")
                        End If
                    End If
                    ' Reports missing columns for the first row when it took the new-coupon path.
                    If i = 0 Then
                        WriteErrorDescription(sb, SyncTablename, con, trans, TransDateTime)
                    End If
                    ' Saves the new coupon through the same Update call that is used for existing
                    ' ones.
                    objCoupon.Update()

                End Try

                ' Commits each row as soon as it is saved, so a failure in a later row cannot undo
                ' it.
                trans.Commit()
                ' Clearing trans keeps the outer handler from rolling back a transaction that has
                ' already been committed.
                trans = Nothing
            Next
            Return True
        Catch ex As Exception

            ' Logs the failure as a master-type sync error for CouponMaster with a formatted
            ' message, passing no transaction.
            UpdateErrorDescInSyncErrorLog(con, Nothing, ErrorType.Master, SyncTablename, FormatErrorMessage(ex, ErrorMsgFormat.DDOnly), TransDateTime)
            ' Rolls back only the row that failed. trans is Nothing when BeginTransaction itself
            ' failed or when the last row was already committed.
            If Not trans Is Nothing Then trans.Rollback()

            ' Shows the same formatted message to the user, with the shared header, before the
            ' import stops.
            XtraMessageBox.Show(FormatErrorMessage(ex, ErrorMsgFormat.DDOnly), msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)

            ' Remaining rows are not processed after the first failure.
            Return False
        End Try
    End Function
#End Region
End Class
