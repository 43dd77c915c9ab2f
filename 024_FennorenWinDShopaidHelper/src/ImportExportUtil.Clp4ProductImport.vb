' Imports the rows of a DataTable into CLP4Prod records. For each row it updates the record
' matched by that row's CLPCode and ProductCode, or creates a new record when the lookup raises
' CLP4ProdNotFoundException. Each row runs in its own transaction and is committed before the next
' row starts, so rows already committed stay saved if a later row fails. Column names missing from
' the table are gathered only on the first row and passed to WriteErrorDescription. The first
' unhandled error is logged through UpdateErrorDescInSyncErrorLog, and the function then returns
' False.
Option Strict Off
Option Explicit On 
Imports System.Drawing.Printing
Imports System.Text
Imports Fennoren.FarPoint.Win.Spread
Imports Fennoren.FarPoint.Win.Spread.Model
Imports Fennoren.FarPoint.Win.Spread.CellType
Imports Fennoren.DShopaid
Imports Fennoren.DShopaid.Data4Sql
Imports Fennoren.win.DShopaid.ReportDesigner
Imports System.Data.OleDb
Imports Fennoren.Win.DShopaid.PrintSettings
Imports Fennoren.Atbash
Imports DevExpress.XtraEditors
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraEditors.Controls

Partial Public Class ImportExportUtil

    ''' <summary>
    ''' Returns True once every row has been committed, which includes an empty table where the loop
    ''' never runs. Returns False after logging the error and rolling back the row in progress. The
    ''' incoming trans value is replaced by a new transaction for each row.
    ''' </summary>
    Private Function Clp4ProdcutImport(ByVal dt As DataTable, ByVal Transdate As String, ByVal con As IDbConnection, ByVal trans As IDbTransaction, Optional ByVal TransDateTime As DateTime = Nothing) As Boolean
        ' Name under which both missing columns and failures from this import are passed to the
        ' logging calls.
        Dim MasterName As String = "Clp4Product"
        ' Collects the names of columns the table lacks, each followed by a comma, and is filled
        ' only while i is 0. For a table without Value and ModifiedBy it holds "Value,ModifiedBy,"
        ' after the first row.
        Dim sb As New System.Text.StringBuilder
        Dim clp4pro As CLP4Prod
        Dim i As Integer


        Try

            For i = 0 To dt.Rows.Count - 1


                ' A fresh transaction per row makes each row's commit independent, and the outer
                ' handler only ever rolls back the one still open.
                trans = con.BeginTransaction
                Try
                    ' The filter is built from the row's CLPCode and ProductCode through CInt; for
                    ' example, 5 and 12 give "CLPCode = 5 AND ProductCode= 12 ". Both columns must
                    ' therefore exist and hold integer-convertible values, or the exception skips
                    ' the not-found branch and reaches the outer handler. A
                    ' CLP4ProdNotFoundException here sends the row to the insert path.
                    clp4pro = New CLP4Prod("CLPCode = " & CInt(dt.Rows(i)("CLPCode")) & " AND ProductCode= " & CInt(dt.Rows(i)("ProductCode")) & " ", con, trans, True)
                    ' Each field is copied only when its column exists and the cell is not DBNull,
                    ' so a null cell leaves the loaded record's value for that field unchanged.
                    If dt.Columns.Contains("CLPCode") Then
                        If Not IsDBNull(dt.Rows(i)("CLPCode")) Then
                            clp4pro.CLPCode = dt.Rows(i)("CLPCode")
                        End If

                    Else
                        If i = 0 Then
                            sb.Append("CLPCode,")
                        End If
                    End If
                    If dt.Columns.Contains("ProductCode") Then

                        If Not IsDBNull(dt.Rows(i)("ProductCode")) Then
                            clp4pro.ProductCode = dt.Rows(i)("ProductCode")
                        End If

                    Else
                        If i = 0 Then
                            sb.Append("ProductCode,")
                        End If
                    End If
                    ' The table's Percent column feeds the CLPPercent property.
                    If dt.Columns.Contains("Percent") Then
                        If Not IsDBNull(dt.Rows(i)("Percent")) Then
                            clp4pro.CLPPercent = dt.Rows(i)("Percent")
                        End If
                    Else
                        If i = 0 Then
                            sb.Append("Percent,")
                        End If
                    End If
                    If dt.Columns.Contains("Value") Then
                        If Not IsDBNull(dt.Rows(i)("Value")) Then
                            clp4pro.Value = dt.Rows(i)("Value")
                        End If
                    Else
                        If i = 0 Then
                            sb.Append("Value,")
                        End If

                    End If
                    If dt.Columns.Contains("IsActive") Then
                        If Not IsDBNull(dt.Rows(i)("IsActive")) Then
                            clp4pro.IsActive = dt.Rows(i)("IsActive")
                        End If

                    Else
                        If i = 0 Then
                            sb.Append("IsActive,")
                        End If

                    End If
                    If dt.Columns.Contains("CreatedOn") Then
                        If Not IsDBNull(dt.Rows(i)("CreatedOn")) Then
                            clp4pro.CreatedOn = dt.Rows(i)("CreatedOn")
                        End If

                    Else
                        If i = 0 Then
                            sb.Append("CreatedOn,")
                        End If

                    End If
                    If dt.Columns.Contains("CreatedBy") Then
                        If Not IsDBNull(dt.Rows(i)("CreatedBy")) Then
                            clp4pro.CreatedBy = dt.Rows(i)("CreatedBy")
                        End If

                    Else
                        If i = 0 Then
                            sb.Append("CreatedBy,")
                        End If

                    End If
                    If dt.Columns.Contains("ModifiedOn") Then
                        If Not IsDBNull(dt.Rows(i)("ModifiedOn")) Then
                            clp4pro.ModifiedOn = dt.Rows(i)("ModifiedOn")
                        End If

                    Else
                        If i = 0 Then
                            sb.Append("ModifiedOn,")
                        End If

                    End If
                    If dt.Columns.Contains("ModifiedBy") Then
                        If Not IsDBNull(dt.Rows(i)("ModifiedBy")) Then
                            clp4pro.ModifiedBy = dt.Rows(i)("ModifiedBy")
                        End If

                    Else
                        If i = 0 Then
                            sb.Append("ModifiedBy,")
                        End If

                    End If
                    ' Reporting on the first row is enough because every row shares the table's
                    ' columns. The call runs inside this row's transaction, before Update.
                    If i = 0 Then
                        WriteErrorDescription(sb, MasterName, con, trans, TransDateTime)
                    End If
                    ' Saves the loaded record with the fields copied above, under the current
                    ' row's transaction.
                    clp4pro.Update()

                Catch ex As CLP4ProdNotFoundException
                    clp4pro = New CLP4Prod(con, trans)
                    ' Same column-to-property mapping as the update path; both blocks must change
                    ' together when a column is added or renamed.
                    If dt.Columns.Contains("CLPCode") Then
                        If Not IsDBNull(dt.Rows(i)("CLPCode")) Then
                            clp4pro.CLPCode = dt.Rows(i)("CLPCode")
                        End If

                    Else
                        If i = 0 Then
                            sb.Append("CLPCode,")
                        End If
                    End If
                    If dt.Columns.Contains("ProductCode") Then

                        If Not IsDBNull(dt.Rows(i)("ProductCode")) Then
                            clp4pro.ProductCode = dt.Rows(i)("ProductCode")
                        End If

                    Else
                        If i = 0 Then
                            sb.Append("ProductCode,")
                        End If
                    End If
                    ' As above, Percent maps to CLPPercent.
                    If dt.Columns.Contains("Percent") Then
                        If Not IsDBNull(dt.Rows(i)("Percent")) Then
                            clp4pro.CLPPercent = dt.Rows(i)("Percent")
                        End If
                    Else
                        If i = 0 Then
                            sb.Append("Percent,")
                        End If
                    End If
                    If dt.Columns.Contains("Value") Then
                        If Not IsDBNull(dt.Rows(i)("Value")) Then
                            clp4pro.Value = dt.Rows(i)("Value")
                        End If
                    Else
                        If i = 0 Then
                            sb.Append("Value,")
                        End If

                    End If
                    If dt.Columns.Contains("IsActive") Then
                        If Not IsDBNull(dt.Rows(i)("IsActive")) Then
                            clp4pro.IsActive = dt.Rows(i)("IsActive")
                        End If

                    Else
                        If i = 0 Then
                            sb.Append("IsActive,")
                        End If

                    End If
                    If dt.Columns.Contains("CreatedOn") Then
                        If Not IsDBNull(dt.Rows(i)("CreatedOn")) Then
                            clp4pro.CreatedOn = dt.Rows(i)("CreatedOn")
                        End If

                    Else
                        If i = 0 Then
                            sb.Append("CreatedOn,")
                        End If

                    End If
                    If dt.Columns.Contains("CreatedBy") Then
                        If Not IsDBNull(dt.Rows(i)("CreatedBy")) Then
                            clp4pro.CreatedBy = dt.Rows(i)("CreatedBy")
                        End If

                    Else
                        If i = 0 Then
                            sb.Append("CreatedBy,")
                        End If

                    End If
                    If dt.Columns.Contains("ModifiedOn") Then
                        If Not IsDBNull(dt.Rows(i)("ModifiedOn")) Then
                            clp4pro.ModifiedOn = dt.Rows(i)("ModifiedOn")
                        End If

                    Else
                        If i = 0 Then
                            sb.Append("ModifiedOn,")
                        End If

                    End If
                    If dt.Columns.Contains("ModifiedBy") Then
                        If Not IsDBNull(dt.Rows(i)("ModifiedBy")) Then
                            clp4pro.ModifiedBy = dt.Rows(i)("ModifiedBy")
                        End If

                    Else
                        If i = 0 Then
                            sb.Append("ModifiedBy,")
                        End If

                    End If
                    ' When the lookup itself threw, the update path never reached its own
                    ' WriteErrorDescription call, so for the first row the list is written here
                    ' instead.
                    If i = 0 Then
                        WriteErrorDescription(sb, MasterName, con, trans, TransDateTime)
                    End If
                    ' Saves the new record under the current row's transaction.
                    clp4pro.Update()
                End Try
                ' Each row is committed on its own. Clearing trans afterwards stops the outer
                ' handler from rolling back a transaction that is already committed.
                trans.Commit()
                trans = Nothing
            Next
            Return True
        Catch ex As Exception
            ' Any failure ends the whole import and leaves the remaining rows unprocessed. This
            ' covers a conversion in the filter, a property assignment, Update or Commit. The
            ' detailed message is logged under MasterName with TransDateTime.
            UpdateErrorDescInSyncErrorLog(con, Nothing, ErrorType.Master, MasterName, Util.FormatErrorMessage(ex, ErrorMsgFormat.Detailed), TransDateTime)
            ' Only the row still in progress is undone; rows committed on earlier iterations
            ' remain.
            If Not trans Is Nothing Then trans.Rollback()
            Return False
        End Try
    End Function

End Class
