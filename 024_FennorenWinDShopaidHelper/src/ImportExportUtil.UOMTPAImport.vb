' Imports master-data rows from a DataTable into UOM, product-UOM and TPA records, giving each row
' its own database transaction. Each import first looks up an existing record by its key columns.
' If the lookup throws that type's not-found exception, it starts a new record instead. It then
' copies every present, non-null column onto the record and calls Update. Columns missing from the
' table are gathered while row 0 is processed and passed once to WriteErrorDescription. The first
' failing row is logged, its transaction is rolled back and False is returned, while rows
' committed before it stay saved.
#Region "Imports"
Imports System.Text
Imports System.Math
Imports System.DateTime
Imports Fennoren.DShopaid.Data4Sql
Imports System.Management
Imports Fennoren.DShopaid
#End Region
Partial Public Class ImportExportUtil

#Region "Master Import"
    ''' <summary>
    ''' Inserts or updates one UOM record per DataTable row. The trans argument is overwritten by a
    ''' new transaction for each row, so con must already be open and the caller's transaction is
    ''' not used for the rows. An empty table starts no transaction, skips the missing-column report
    ''' and returns True.
    ''' </summary>
    Private Function UOMMasterImport(ByVal dt As DataTable, ByVal Transdate As String, ByVal con As IDbConnection, ByVal trans As IDbTransaction, Optional ByVal TransDateTime As DateTime = Nothing) As Boolean
        Dim isave As Integer
        Dim strErrCol As New StringBuilder
        Dim UOM As Data4Sql.UOM
        ' Labels both the missing-column report and the failure log entry, so the two can be
        ' matched to this import.
        Dim Mastertype As String = "UOM"
        Try
            For isave = 0 To dt.Rows.Count - 1
                ' Each row gets its own transaction, which is committed at the end of the loop
                ' body, so a later failure cannot undo rows already saved.
                trans = con.BeginTransaction
                Try
                    ' Val turns the code into a number, and single quotes in the description are
                    ' doubled so it stays inside the SQL literal. For example, code "007" with
                    ' description kg's gives "UOMCode = 7 AND Description='kg''s'". Both parts
                    ' must match, so a stored code with a different description falls into the
                    ' not-found branch and is built as a new record.
                    UOM = New Data4Sql.UOM("UOMCode = " & Val(dt.Rows(isave)("UOMCode")) & " AND Description='" & Replace(dt.Rows(isave)("Description").ToString(), "'", "''") & "'", con, trans, True)
                    ' Every field follows the same rule: copy the cell only when the column exists
                    ' and the cell is not DBNull, so a null cell leaves the loaded value
                    ' unchanged. A missing column is noted only on row 0 because all rows share
                    ' the table's columns, so each name is listed once.
                    If dt.Columns.Contains("UOMCode") = True Then
                        If Not IsDBNull(dt.Rows(isave)("UOMCode")) Then
                            UOM.UOMCode = dt.Rows(isave)("UOMCode")
                        End If
                    Else
                        If isave = 0 Then
                            strErrCol.Append("UOMCode,")
                        End If
                    End If
                    If dt.Columns.Contains("Description") = True Then
                        If Not IsDBNull(dt.Rows(isave)("Description")) Then
                            UOM.Description = (dt.Rows(isave)("Description"))
                        End If
                    Else
                        If isave = 0 Then
                            strErrCol.Append("Description,")
                        End If
                    End If
                    If dt.Columns.Contains("Abbreviation") = True Then
                        If Not IsDBNull(dt.Rows(isave)("Abbreviation")) Then
                            UOM.Abbreviation = (dt.Rows(isave)("Abbreviation"))
                        End If
                    Else
                        If isave = 0 Then
                            strErrCol.Append("Abbreviation,")
                        End If
                    End If
                    If dt.Columns.Contains("CreationDate") = True Then
                        If Not IsDBNull(dt.Rows(isave)("CreationDate")) Then
                            UOM.CreationDate = (dt.Rows(isave)("CreationDate"))
                        End If
                    Else
                        If isave = 0 Then
                            strErrCol.Append("CreationDate,")
                        End If
                    End If
                    If dt.Columns.Contains("IsActive") = True Then
                        If Not IsDBNull(dt.Rows(isave)("IsActive")) Then
                            UOM.IsActive = (dt.Rows(isave)("IsActive"))
                        End If
                    Else
                        If isave = 0 Then
                            strErrCol.Append("IsActive,")
                        End If
                    End If
                    If dt.Columns.Contains("ModifiedDate") = True Then
                        If Not IsDBNull(dt.Rows(isave)("ModifiedDate")) Then
                            UOM.ModifiedDate = (dt.Rows(isave)("ModifiedDate"))
                        End If
                    Else
                        If isave = 0 Then
                            strErrCol.Append("ModifiedDate,")
                        End If
                    End If
                    If dt.Columns.Contains("CreatedbyUser") = True Then
                        If Not IsDBNull(dt.Rows(isave)("CreatedbyUser")) Then
                            UOM.CreatedbyUser = dt.Rows(isave)("CreatedbyUser")
                        End If
                    Else
                        If isave = 0 Then
                            strErrCol.Append("CreatedbyUser,")
                        End If
                    End If
                    If dt.Columns.Contains("ModifiedbyUser") = True Then
                        If Not IsDBNull(dt.Rows(isave)("ModifiedbyUser")) Then
                            UOM.ModifiedbyUser = dt.Rows(isave)("ModifiedbyUser")
                        End If
                    Else
                        If isave = 0 Then
                            strErrCol.Append("ModifiedbyUser,")
                        End If
                    End If
                    ' Once all eight fields of row 0 are checked, the accumulated list, for
                    ' example "Abbreviation,IsActive,", is passed under the "UOM" label together
                    ' with the row's transaction. Later rows skip this call.
                    If isave = 0 Then
                        WriteErrorDescription(strErrCol, Mastertype, con, trans, TransDateTime)
                    End If
                    ' Saves the loaded record with the copied values inside the row's transaction.
                    UOM.Update()
                Catch ex As UOMNotFoundException
                    ' Not-found branch: it builds an empty record on the same connection and
                    ' transaction, then repeats the same column mapping so that a new UOM gets
                    ' every supplied field.
                    UOM = New Data4Sql.UOM(con, trans)

                    If dt.Columns.Contains("UOMCode") = True Then
                        If Not IsDBNull(dt.Rows(isave)("UOMCode")) Then
                            UOM.UOMCode = dt.Rows(isave)("UOMCode")
                        End If
                    Else
                        If isave = 0 Then
                            strErrCol.Append("UOMCode,")
                        End If
                    End If

                    If dt.Columns.Contains("Description") = True Then
                        If Not IsDBNull(dt.Rows(isave)("Description")) Then
                            UOM.Description = (dt.Rows(isave)("Description"))
                        End If
                    Else
                        If isave = 0 Then
                            strErrCol.Append("Description,")
                        End If
                    End If

                    If dt.Columns.Contains("Abbreviation") = True Then
                        If Not IsDBNull(dt.Rows(isave)("Abbreviation")) Then
                            UOM.Abbreviation = (dt.Rows(isave)("Abbreviation"))
                        End If
                    Else
                        If isave = 0 Then
                            strErrCol.Append("Abbreviation,")
                        End If
                    End If

                    If dt.Columns.Contains("CreationDate") = True Then
                        If Not IsDBNull(dt.Rows(isave)("CreationDate")) Then
                            UOM.CreationDate = (dt.Rows(isave)("CreationDate"))
                        End If
                    Else
                        If isave = 0 Then
                            strErrCol.Append("CreationDate,")
                        End If
                    End If
                    If dt.Columns.Contains("IsActive") = True Then
                        If Not IsDBNull(dt.Rows(isave)("IsActive")) Then
                            UOM.IsActive = (dt.Rows(isave)("IsActive"))
                        End If
                    Else
                        If isave = 0 Then
                            strErrCol.Append("IsActive,")
                        End If
                    End If

                    If dt.Columns.Contains("ModifiedDate") = True Then
                        If Not IsDBNull(dt.Rows(isave)("ModifiedDate")) Then
                            UOM.ModifiedDate = (dt.Rows(isave)("ModifiedDate"))
                        End If
                    Else
                        If isave = 0 Then
                            strErrCol.Append("ModifiedDate,")
                        End If
                    End If

                    If dt.Columns.Contains("CreatedbyUser") = True Then
                        If Not IsDBNull(dt.Rows(isave)("CreatedbyUser")) Then
                            UOM.CreatedbyUser = dt.Rows(isave)("CreatedbyUser")
                        End If
                    Else
                        If isave = 0 Then
                            strErrCol.Append("CreatedbyUser,")
                        End If
                    End If

                    If dt.Columns.Contains("ModifiedbyUser") = True Then
                        If Not IsDBNull(dt.Rows(isave)("ModifiedbyUser")) Then
                            UOM.ModifiedbyUser = dt.Rows(isave)("ModifiedbyUser")
                        End If
                    Else
                        If isave = 0 Then
                            strErrCol.Append("ModifiedbyUser,")
                        End If
                    End If
                    ' Gives the same missing-column report when row 0 turns out to be a new
                    ' record, because the found path's report is never reached in this case.
                    If isave = 0 Then
                        WriteErrorDescription(strErrCol, Mastertype, con, trans, TransDateTime)
                    End If
                    UOM.Update()
                End Try
                ' The transaction is cleared after the commit so the outer handler only ever rolls
                ' back a transaction that is still open.
                trans.Commit()
                trans = Nothing
            Next
            Return True
        Catch ex As Exception
            ' Any exception not caught inside the loop ends the whole import, for example a failed
            ' Update or a CreationDate cell that cannot convert. The error is logged with Nothing
            ' as the transaction, before the failed row is rolled back. With 10 rows and a failure
            ' at index 3, rows 0 to 2 stay committed, row 3 is rolled back, rows 4 to 9 are never
            ' read, and False is returned.
            UpdateErrorDescInSyncErrorLog(con, Nothing, ImportExportUtil.ErrorType.Master, Mastertype, Util.FormatErrorMessage(ex, ErrorMsgFormat.Detailed), TransDateTime)
            If trans IsNot Nothing Then
                trans.Rollback()
            End If
            Return False
        End Try

    End Function
    ''' <summary>
    ''' Inserts or updates product-to-UOM conversion records, identified by the combination of
    ''' product code, destination UOM code and base UOM code. The transaction handling, the row-0
    ''' column report and the failure handling follow the UOM import.
    ''' </summary>
    Private Function ProductUOMImport(ByVal dt As DataTable, ByVal Transdate As String, ByVal con As IDbConnection, ByVal trans As IDbTransaction, Optional ByVal TransDateTime As DateTime = Nothing) As Boolean
        Dim isave As Integer
        Dim strErrCol As New StringBuilder
        Dim Mastertype As String = "ProductUOM"
        Try

            ' One transaction per row, committed before the next row begins.
            For isave = 0 To dt.Rows.Count - 1
                trans = con.BeginTransaction
                Dim MyProductUOM As Data4Sql.ProductUOM
                Try
                    ' Builds a three-part key filter from numeric values, for example "ProductCode
                    ' = 12 and DesUOMCode=3 and BaseUOMCode=1". The three key columns are read
                    ' without a Contains check, so a table lacking any of them fails here and ends
                    ' in the outer handler.
                    MyProductUOM = New Data4Sql.ProductUOM("ProductCode = " & Val(dt.Rows(isave)("ProductCode")) & " and DesUOMCode=" & Val(dt.Rows(isave)("DesUOMCode")) & " and BaseUOMCode=" & Val(dt.Rows(isave)("BaseUOMCode")), con, trans, True)
                Catch ex As ProductUOMNotFoundException
                    ' Only the not-found exception is handled here, and only the lookup is inside
                    ' this Try, so failures in the field mapping or in Update reach the outer
                    ' handler. The new record's key fields take the raw cell values, not the Val
                    ' results used in the filter.
                    MyProductUOM = New Data4Sql.ProductUOM(con, trans)
                    MyProductUOM.ProductCode = dt.Rows(isave)("ProductCode")
                    MyProductUOM.DesUOMCode = dt.Rows(isave)("DesUOMCode")
                    MyProductUOM.BaseUOMCode = dt.Rows(isave)("BaseUOMCode")
                End Try

                ' Quantities and rate go through Val, so "2.5" becomes 2.5, "12 pcs" becomes 12,
                ' and text that does not start with a number becomes 0 rather than failing the
                ' row.
                If dt.Columns.Contains("UOMQty") = True Then
                    If Not IsDBNull(dt.Rows(isave)("UOMQty")) Then
                        MyProductUOM.UOMQty = Val(dt.Rows(isave)("UOMQty"))
                    End If
                Else
                    If isave = 0 Then
                        strErrCol.Append("UOMQty,")
                    End If
                End If

                If dt.Columns.Contains("BaseUOMQty") = True Then
                    If Not IsDBNull(dt.Rows(isave)("BaseUOMQty")) Then
                        MyProductUOM.BaseUOMQty = Val(dt.Rows(isave)("BaseUOMQty"))
                    End If
                Else
                    If isave = 0 Then
                        strErrCol.Append("BaseUOMQty,")
                    End If
                End If

                If dt.Columns.Contains("Rate") = True Then
                    If Not IsDBNull(dt.Rows(isave)("Rate")) Then
                        MyProductUOM.Rate = Val(dt.Rows(isave)("Rate"))
                    End If
                Else
                    If isave = 0 Then
                        strErrCol.Append("Rate,")
                    End If
                End If

                ' The audit columns keep the UOM import's source names but map to differently
                ' named properties: CreatedbyUser to CreatedBy, CreationDate to CreatedOn,
                ' ModifiedbyUser to LastModifiedBy, and ModifiedDate to LastModifiedDate.
                If dt.Columns.Contains("CreatedbyUser") = True Then
                    If Not IsDBNull(dt.Rows(isave)("CreatedbyUser")) Then
                        MyProductUOM.CreatedBy = dt.Rows(isave)("CreatedbyUser")
                    End If
                Else
                    If isave = 0 Then
                        strErrCol.Append("CreatedbyUser,")
                    End If
                End If

                If dt.Columns.Contains("CreationDate") = True Then
                    If Not IsDBNull(dt.Rows(isave)("CreationDate")) Then
                        MyProductUOM.CreatedOn = dt.Rows(isave)("CreationDate")
                    End If
                Else
                    If isave = 0 Then
                        strErrCol.Append("CreationDate,")
                    End If
                End If

                If dt.Columns.Contains("ModifiedbyUser") = True Then
                    If Not IsDBNull(dt.Rows(isave)("ModifiedbyUser")) Then
                        MyProductUOM.LastModifiedBy = dt.Rows(isave)("ModifiedbyUser")
                    End If
                Else
                    If isave = 0 Then
                        strErrCol.Append("ModifiedbyUser,")
                    End If
                End If

                If dt.Columns.Contains("ModifiedDate") = True Then
                    If Not IsDBNull(dt.Rows(isave)("ModifiedDate")) Then
                        MyProductUOM.LastModifiedDate = dt.Rows(isave)("ModifiedDate")
                    End If
                Else
                    If isave = 0 Then
                        strErrCol.Append("ModifiedDate,")
                    End If
                End If
                ' Row 0 reports the missing columns once under "ProductUOM", using the same
                ' transaction as the row.
                If isave = 0 Then
                    WriteErrorDescription(strErrCol, Mastertype, con, trans, TransDateTime)
                End If
                ' Saves the found or new record, then commits it and clears the transaction so the
                ' outer handler will not roll back a committed row.
                MyProductUOM.Update()
                trans.Commit()
                trans = Nothing
            Next
            Return True
        Catch ex As Exception
            ' Logs the first failure and rolls back only that row's open transaction. Earlier rows
            ' stay committed, and later rows are not processed.
            UpdateErrorDescInSyncErrorLog(con, Nothing, ImportExportUtil.ErrorType.Master, Mastertype, Util.FormatErrorMessage(ex, ErrorMsgFormat.Detailed), TransDateTime)
            If trans IsNot Nothing Then
                trans.Rollback()
            End If
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Inserts or updates TPA records keyed on TPAcode alone. It follows the same per-row
    ''' transaction, row-0 column report and stop-on-first-failure pattern as the other imports.
    ''' </summary>
    Private Function TPAImport(ByVal dt As DataTable, ByVal Transdate As String, ByVal con As IDbConnection, ByVal Trans As IDbTransaction, Optional ByVal TransDateTime As DateTime = Nothing) As Boolean
        Dim isave As Integer
        Dim strErrCol As New StringBuilder
        Dim Mastertype As String = "TPA Master"
        Try

            For isave = 0 To dt.Rows.Count - 1
                Trans = con.BeginTransaction
                Dim tpa As Data4Sql.InsuranceTPA
                Try
                    ' The filter uses the numeric value of the code, so "0015" becomes "TPAcode =
                    ' 15". This lookup passes False as its last argument, unlike the UOM and
                    ' product-UOM lookups, which pass True.
                    tpa = New Data4Sql.InsuranceTPA("TPAcode = " & Val(dt.Rows(isave)("TPAcode")) & "", con, Trans, False)
                Catch ex As InsuranceTPANotFoundException
                    ' When no record matches, a new one is started, and its key takes the raw cell
                    ' value rather than the Val result used in the lookup.
                    tpa = New Data4Sql.InsuranceTPA(con, Trans)
                    tpa.TPAcode = dt.Rows(isave)("TPAcode")
                End Try
                ' Name, abbreviation and licence number are copied without Val, so each cell must
                ' convert to its property's type, or the row fails and the import stops.
                If dt.Columns.Contains("TPAName") = True Then
                    If Not IsDBNull(dt.Rows(isave)("TPAName")) Then
                        tpa.TPAName = dt.Rows(isave)("TPAName")
                    End If
                Else
                    If isave = 0 Then
                        strErrCol.Append("TPAName,")
                    End If
                End If

                If dt.Columns.Contains("Abbreviation") = True Then
                    If Not IsDBNull(dt.Rows(isave)("Abbreviation")) Then
                        tpa.Abbreviation = dt.Rows(isave)("Abbreviation")
                    End If
                Else
                    If isave = 0 Then
                        strErrCol.Append("Abbreviation,")
                    End If
                End If

                If dt.Columns.Contains("LicenseNo") = True Then
                    If Not IsDBNull(dt.Rows(isave)("LicenseNo")) Then
                        tpa.LicenseNo = dt.Rows(isave)("LicenseNo")
                    End If
                Else
                    If isave = 0 Then
                        strErrCol.Append("LicenseNo,")
                    End If
                End If

                ' This import expects different source column names from the UOM imports:
                ' CreatedBy, CreatedDate and ModifiedBy map to CreatedByUser, CreationDate and
                ' ModifiedByUser. A table using CreatedbyUser would have that column reported as
                ' missing here.
                If dt.Columns.Contains("CreatedBy") = True Then
                    If Not IsDBNull(dt.Rows(isave)("CreatedBy")) Then
                        tpa.CreatedByUser = dt.Rows(isave)("CreatedBy")
                    End If
                Else
                    If isave = 0 Then
                        strErrCol.Append("CreatedBy,")
                    End If
                End If

                If dt.Columns.Contains("CreatedDate") = True Then
                    If Not IsDBNull(dt.Rows(isave)("CreatedDate")) Then
                        tpa.CreationDate = dt.Rows(isave)("CreatedDate")
                    End If
                Else
                    If isave = 0 Then
                        strErrCol.Append("CreatedDate,")
                    End If
                End If

                If dt.Columns.Contains("ModifiedBy") = True Then
                    If Not IsDBNull(dt.Rows(isave)("ModifiedBy")) Then
                        tpa.ModifiedByUser = dt.Rows(isave)("ModifiedBy")
                    End If
                Else
                    If isave = 0 Then
                        strErrCol.Append("ModifiedBy,")
                    End If
                End If

                If dt.Columns.Contains("ModifiedDate") = True Then
                    If Not IsDBNull(dt.Rows(isave)("ModifiedDate")) Then
                        tpa.ModifiedDate = dt.Rows(isave)("ModifiedDate")
                    End If
                Else
                    If isave = 0 Then
                        strErrCol.Append("ModifiedDate,")
                    End If
                End If
                ' IsActive is assigned straight from the cell, so the value must convert to the
                ' property's type for the row to save.
                If dt.Columns.Contains("IsActive") = True Then
                    If Not IsDBNull(dt.Rows(isave)("IsActive")) Then
                        tpa.IsActive = dt.Rows(isave)("IsActive")
                    End If
                Else
                    If isave = 0 Then
                        strErrCol.Append("IsActive,")
                    End If
                End If
                ' After all eight optional columns are checked on row 0, the missing list is
                ' reported once under "TPA Master".
                If isave = 0 Then
                    WriteErrorDescription(strErrCol, Mastertype, con, Trans, TransDateTime)
                End If
                tpa.Update()
                ' A commit per row means each saved TPA survives a failure on a later row.
                Trans.Commit()
                Trans = Nothing
            Next
            Return True

        Catch ex As Exception
            ' The first failure is logged with no transaction, then that row's uncommitted
            ' transaction is rolled back, and False tells the caller the import stopped part way
            ' through.
            UpdateErrorDescInSyncErrorLog(con, Nothing, ImportExportUtil.ErrorType.Master, Mastertype, Util.FormatErrorMessage(ex, ErrorMsgFormat.Detailed), TransDateTime)
            If Trans IsNot Nothing Then
                Trans.Rollback()
            End If
            Return False
        End Try

    End Function
#End Region

End Class
