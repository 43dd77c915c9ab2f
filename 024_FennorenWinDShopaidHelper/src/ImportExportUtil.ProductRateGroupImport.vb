' Copies rate-group rows from an imported DataTable into the database, one row per transaction,
' updating the matching rate group or inserting a new one. For each row it first tries to load the
' rate group by RateGroupCode and copy the optional columns onto it. If that raises
' ProductRateGroupNotFoundException, the catch branch builds a new group instead, links it to the
' product named in ProductCode and copies the same columns. Columns absent from the table are
' gathered into a shared error description on the first row only. Any other failure is logged,
' rolls back the open row's transaction, shows a message and ends the import.
Imports Fennoren.DShopaid
Imports DevExpress.XtraEditors

Partial Public Class ImportExportUtil

    ''' <summary>
    ''' Returns True once every row has been committed, and False after the first unhandled failure.
    ''' Rows committed before that failure stay saved. An empty table returns True without touching
    ''' the database. The trans argument is replaced by a new transaction for each row.
    ''' </summary>
    Private Function ProductRateGroupImport(ByVal dt As DataTable, ByVal Transdate As String, ByVal con As IDbConnection, ByVal trans As IDbTransaction, Optional ByVal TransDateTime As DateTime = Nothing) As Boolean

        Dim pPrdRateGroup As Data4Sql.ProductRateGroup
        ' Collects the names of missing columns as a comma-terminated list, for example
        ' "Rate9Percent,isactive," when those two are absent.
        Dim ErrDesc As New Text.StringBuilder
        Dim strtblname As String = "ProductRateGroup"
        Dim RatgrpNotFoundEx As ProductRateGroupNotFoundException
        ' Declared outside the loop, so it keeps its value between rows. If a row's RateGroupCode
        ' cell is null, the insert branch reuses the previous value, or 0 on the first row.
        Dim ratecode As Integer
        Dim pPrd As Data4Sql.Product
        Try
            Dim i As Integer = 0
            For i = 0 To dt.Rows.Count - 1
                ' Each row gets its own transaction, so a failure on one row undoes only that
                ' row's writes.
                trans = con.BeginTransaction
                Try
                    ' Builds the lookup filter from the numeric value of the cell. A cell holding
                    ' "15" gives "RateGroupCode=15". A ProductRateGroupNotFoundException raised
                    ' anywhere in this Try sends the row to the insert branch below.
                    pPrdRateGroup = New Data4Sql.ProductRateGroup("RateGroupCode=" & Val(dt.Rows(i)("RateGroupCode")), con, trans, True)
                    ' Every optional column follows the same pattern. If the column exists, a null
                    ' cell leaves the loaded value untouched. If the column is missing, its name
                    ' is recorded, but only on row 0, since all rows share the same columns.
                    If dt.Columns.Contains("RateType") Then
                        If Not IsDBNull(dt.Rows(i)("RateType")) Then
                            ' Val reads the leading number of the text and CInt rounds it, so
                            ' "3.6" becomes 4 and non-numeric text becomes 0.
                            pPrdRateGroup.RateType = CInt(Val(dt.Rows(i)("RateType")))
                        End If
                    Else
                        If i = 0 Then ErrDesc.Append("RateType,")
                    End If
                    If dt.Columns.Contains("Rate1Percent") Then
                        If Not IsDBNull(dt.Rows(i)("Rate1Percent")) Then
                            ' Val returns a Double, so "12.5" is stored as 12.5 and text with no
                            ' leading digits as 0.
                            pPrdRateGroup.Rate1Percent = Val(dt.Rows(i)("Rate1Percent"))
                        End If
                    Else
                        If i = 0 Then ErrDesc.Append("Rate1Percent,")
                    End If


                    If dt.Columns.Contains("Rate2Percent") Then
                        If Not IsDBNull(dt.Rows(i)("Rate2Percent")) Then
                            pPrdRateGroup.Rate2Percent = Val(dt.Rows(i)("Rate2Percent"))
                        End If
                    Else
                        If i = 0 Then ErrDesc.Append("Rate2Percent,")
                    End If

                    If dt.Columns.Contains("Rate3Percent") Then
                        If Not IsDBNull(dt.Rows(i)("Rate3Percent")) Then
                            pPrdRateGroup.Rate3Percent = Val(dt.Rows(i)("Rate3Percent"))
                        End If
                    Else
                        If i = 0 Then ErrDesc.Append("Rate3Percent,")
                    End If
                    If dt.Columns.Contains("Rate4Percent") Then
                        If Not IsDBNull(dt.Rows(i)("Rate4Percent")) Then
                            pPrdRateGroup.Rate4Percent = Val(dt.Rows(i)("Rate4Percent"))
                        End If
                    Else
                        If i = 0 Then ErrDesc.Append("Rate4Percent,")
                    End If

                    If dt.Columns.Contains("Rate5Percent") Then
                        If Not IsDBNull(dt.Rows(i)("Rate5Percent")) Then
                            pPrdRateGroup.Rate5Percent = Val(dt.Rows(i)("Rate5Percent"))
                        End If
                    Else
                        If i = 0 Then ErrDesc.Append("Rate5Percent,")
                    End If

                    If dt.Columns.Contains("Rate6Percent") Then
                        If Not IsDBNull(dt.Rows(i)("Rate6Percent")) Then
                            pPrdRateGroup.Rate6Percent = Val(dt.Rows(i)("Rate6Percent"))
                        End If
                    Else
                        If i = 0 Then ErrDesc.Append("Rate6Percent,")
                    End If

                    If dt.Columns.Contains("Rate7Percent") Then
                        If Not IsDBNull(dt.Rows(i)("Rate7Percent")) Then
                            pPrdRateGroup.Rate7Percent = Val(dt.Rows(i)("Rate7Percent"))
                        End If
                    Else
                        If i = 0 Then ErrDesc.Append("Rate7Percent,")
                    End If
                    If dt.Columns.Contains("Rate8Percent") Then
                        If Not IsDBNull(dt.Rows(i)("Rate8Percent")) Then
                            pPrdRateGroup.Rate8Percent = Val(dt.Rows(i)("Rate8Percent"))
                        End If
                    Else
                        If i = 0 Then ErrDesc.Append("Rate8Percent,")
                    End If

                    If dt.Columns.Contains("Rate9Percent") Then
                        If Not IsDBNull(dt.Rows(i)("Rate9Percent")) Then
                            pPrdRateGroup.Rate9Percent = Val(dt.Rows(i)("Rate9Percent"))
                        End If
                    Else
                        If i = 0 Then ErrDesc.Append("Rate9Percent,")
                    End If

                    If dt.Columns.Contains("Rate10Percent") Then
                        If Not IsDBNull(dt.Rows(i)("Rate10Percent")) Then
                            pPrdRateGroup.Rate10Percent = Val(dt.Rows(i)("Rate10Percent"))
                        End If
                    Else
                        If i = 0 Then ErrDesc.Append("Rate10Percent,")
                    End If

                    If dt.Columns.Contains("CreationDate") Then
                        If Not IsDBNull(dt.Rows(i)("CreationDate")) Then
                            ' CDate throws on text that is not a date. That exception is not a
                            ' not-found case, so it reaches the outer handler and stops the whole
                            ' import.
                            pPrdRateGroup.CreationDate = CDate(dt.Rows(i)("CreationDate"))
                        End If
                    Else
                        If i = 0 Then ErrDesc.Append("CreationDate,")
                    End If
                    If dt.Columns.Contains("ModifiedDate") Then
                        If Not IsDBNull(dt.Rows(i)("ModifiedDate")) Then
                            pPrdRateGroup.ModifiedDate = CDate(dt.Rows(i)("ModifiedDate"))
                        End If
                    Else
                        If i = 0 Then ErrDesc.Append("ModifiedDate,")
                    End If
                    If dt.Columns.Contains("CreatedByUser") Then
                        If Not IsDBNull(dt.Rows(i)("CreatedByUser")) Then
                            pPrdRateGroup.CreatedByUser = CStr(dt.Rows(i)("CreatedByUser"))
                        End If
                    Else
                        If i = 0 Then ErrDesc.Append("CreatedByUser,")
                    End If
                    If dt.Columns.Contains("ModifiedByUser") Then
                        If Not IsDBNull(dt.Rows(i)("ModifiedByUser")) Then
                            pPrdRateGroup.ModifiedByUser = CStr(dt.Rows(i)("ModifiedByUser"))
                        End If
                    Else
                        If i = 0 Then ErrDesc.Append("ModifiedByUser,")
                    End If

                    If dt.Columns.Contains("isactive") Then
                        If Not IsDBNull(dt.Rows(i)("isactive")) Then
                            ' CBool also throws on unrecognised text, with the same import-ending
                            ' result as a bad date.
                            pPrdRateGroup.Isactive = CBool(dt.Rows(i)("isactive"))
                        End If
                    Else
                        If i = 0 Then ErrDesc.Append("isactive,")
                    End If

                    ' The missing-column list is written once, inside the first row's transaction,
                    ' so it is committed or rolled back with that row.
                    If i = 0 Then WriteErrorDescription(ErrDesc, strtblname, con, trans, TransDateTime)

                    ' On this branch only the existing rate group is saved. The linked product is
                    ' not touched.
                    pPrdRateGroup.Update()
                Catch ex As ProductRateGroupNotFoundException
                    ' pPrd is reset for each inserted row so that a product loaded for an earlier
                    ' row is never linked or saved again.
                    RatgrpNotFoundEx = ex
                    pPrd = Nothing
                    ' A fresh object bound to the same open transaction, so the insert commits
                    ' together with the row.
                    pPrdRateGroup = New Data4Sql.ProductRateGroup(con, trans)
                    If dt.Columns.Contains("RateGroupCode") Then
                        If Not IsDBNull(dt.Rows(i)("RateGroupCode")) Then
                            ratecode = CInt(Val(dt.Rows(i)("RateGroupCode")))
                        End If
                    End If

                    ' The new group's code comes from the cell, with Val then CInt, so "15" gives
                    ' 15. Otherwise it comes from the carried-over value described for ratecode.
                    pPrdRateGroup.RateGroupCode = ratecode

                    If dt.Columns.Contains("ProductCode") Then
                        If Not IsDBNull(dt.Rows(i)("ProductCode")) Then
                            Try
                                ' Loads the product whose code is in the row and points it at the
                                ' new rate group. A failure here is caught just below, so the rate
                                ' group is still inserted.
                                pPrd = New Data4Sql.Product("ProductCode=" & Val(dt.Rows(i)("ProductCode")), con, trans, True)
                                pPrd.RateGroupCode = ratecode
                            Catch ex1 As Exception
                                ' The product error is logged and the loop carries on. If the
                                ' product constructor failed, pPrd stays Nothing, so no
                                ' description is copied and no product update happens.
                                Me.UpdateErrorDescInSyncErrorLog(con, Nothing, ErrorType.Master, strtblname, Util.FormatErrorMessage(ex1, ErrorMsgFormat.Normal), TransDateTime)
                            End Try
                        End If
                    Else
                        If i = 0 Then ErrDesc.Append("ProductCode,")
                    End If

                    ' A newly created group takes the linked product's name as its description.
                    ' Groups whose product could not be loaded get no description here.
                    If pPrd IsNot Nothing Then pPrdRateGroup.Description = pPrd.ProductName

                    ' The remaining columns are copied exactly as in the update branch, so a
                    ' change to the column handling must be made in both branches.
                    If dt.Columns.Contains("RateType") Then
                        If Not IsDBNull(dt.Rows(i)("RateType")) Then
                            pPrdRateGroup.RateType = CInt(Val(dt.Rows(i)("RateType")))
                        End If
                    Else
                        If i = 0 Then ErrDesc.Append("RateType,")
                    End If


                    If dt.Columns.Contains("Rate1Percent") Then
                        If Not IsDBNull(dt.Rows(i)("Rate1Percent")) Then
                            pPrdRateGroup.Rate1Percent = Val(dt.Rows(i)("Rate1Percent"))
                        End If
                    Else
                        If i = 0 Then ErrDesc.Append("Rate1Percent,")
                    End If
                    If dt.Columns.Contains("Rate2Percent") Then
                        If Not IsDBNull(dt.Rows(i)("Rate2Percent")) Then
                            pPrdRateGroup.Rate2Percent = Val(dt.Rows(i)("Rate2Percent"))
                        End If
                    Else
                        If i = 0 Then ErrDesc.Append("Rate2Percent,")
                    End If

                    If dt.Columns.Contains("Rate3Percent") Then
                        If Not IsDBNull(dt.Rows(i)("Rate3Percent")) Then
                            pPrdRateGroup.Rate3Percent = Val(dt.Rows(i)("Rate3Percent"))
                        End If
                    Else
                        If i = 0 Then ErrDesc.Append("Rate3Percent,")
                    End If

                    If dt.Columns.Contains("Rate4Percent") Then
                        If Not IsDBNull(dt.Rows(i)("Rate4Percent")) Then
                            pPrdRateGroup.Rate4Percent = Val(dt.Rows(i)("Rate4Percent"))
                        End If
                    Else
                        If i = 0 Then ErrDesc.Append("Rate4Percent,")
                    End If


                    If dt.Columns.Contains("Rate5Percent") Then
                        If Not IsDBNull(dt.Rows(i)("Rate5Percent")) Then
                            pPrdRateGroup.Rate5Percent = Val(dt.Rows(i)("Rate5Percent"))
                        End If
                    Else
                        If i = 0 Then ErrDesc.Append("Rate5Percent,")
                    End If


                    If dt.Columns.Contains("Rate6Percent") Then
                        If Not IsDBNull(dt.Rows(i)("Rate6Percent")) Then
                            pPrdRateGroup.Rate6Percent = Val(dt.Rows(i)("Rate6Percent"))
                        End If
                    Else
                        If i = 0 Then ErrDesc.Append("Rate6Percent,")
                    End If

                    If dt.Columns.Contains("Rate7Percent") Then
                        If Not IsDBNull(dt.Rows(i)("Rate7Percent")) Then
                            pPrdRateGroup.Rate7Percent = Val(dt.Rows(i)("Rate7Percent"))
                        End If
                    Else
                        If i = 0 Then ErrDesc.Append("Rate7Percent,")
                    End If

                    If dt.Columns.Contains("Rate8Percent") Then
                        If Not IsDBNull(dt.Rows(i)("Rate8Percent")) Then
                            pPrdRateGroup.Rate8Percent = Val(dt.Rows(i)("Rate8Percent"))
                        End If
                    Else
                        If i = 0 Then ErrDesc.Append("Rate8Percent,")
                    End If

                    If dt.Columns.Contains("Rate9Percent") Then
                        If Not IsDBNull(dt.Rows(i)("Rate9Percent")) Then
                            pPrdRateGroup.Rate9Percent = Val(dt.Rows(i)("Rate9Percent"))
                        End If
                    Else
                        If i = 0 Then ErrDesc.Append("Rate9Percent,")
                    End If

                    If dt.Columns.Contains("Rate10Percent") Then
                        If Not IsDBNull(dt.Rows(i)("Rate10Percent")) Then
                            pPrdRateGroup.Rate10Percent = Val(dt.Rows(i)("Rate10Percent"))
                        End If
                    Else
                        If i = 0 Then ErrDesc.Append("Rate10Percent,")
                    End If

                    If dt.Columns.Contains("CreationDate") Then
                        If Not IsDBNull(dt.Rows(i)("CreationDate")) Then
                            pPrdRateGroup.CreationDate = CDate(dt.Rows(i)("CreationDate"))
                        End If
                    Else
                        If i = 0 Then ErrDesc.Append("CreationDate,")
                    End If

                    If dt.Columns.Contains("ModifiedDate") Then
                        If Not IsDBNull(dt.Rows(i)("ModifiedDate")) Then
                            pPrdRateGroup.ModifiedDate = CDate(dt.Rows(i)("ModifiedDate"))
                        End If
                    Else
                        If i = 0 Then ErrDesc.Append("ModifiedDate,")
                    End If

                    If dt.Columns.Contains("CreatedByUser") Then
                        If Not IsDBNull(dt.Rows(i)("CreatedByUser")) Then
                            pPrdRateGroup.CreatedByUser = CStr(dt.Rows(i)("CreatedByUser"))
                        End If
                    Else
                        If i = 0 Then ErrDesc.Append("CreatedByUser,")
                    End If

                    If dt.Columns.Contains("ModifiedByUser") Then
                        If Not IsDBNull(dt.Rows(i)("ModifiedByUser")) Then
                            pPrdRateGroup.ModifiedByUser = CStr(dt.Rows(i)("ModifiedByUser"))
                        End If
                    Else
                        If i = 0 Then ErrDesc.Append("ModifiedByUser,")
                    End If

                    If dt.Columns.Contains("isactive") Then
                        If Not IsDBNull(dt.Rows(i)("isactive")) Then
                            pPrdRateGroup.Isactive = CBool(dt.Rows(i)("isactive"))
                        End If
                    Else
                        If i = 0 Then ErrDesc.Append("isactive,")
                    End If

                    ' On row 0 this runs with the same ErrDesc builder that the update branch may
                    ' already have filled, so the text passed here includes anything appended
                    ' earlier.
                    If i = 0 Then WriteErrorDescription(ErrDesc, strtblname, con, trans, TransDateTime)

                    ' The product is saved first. Both saves share the row's transaction, so the
                    ' commit below covers the link and the new group together.
                    If pPrd IsNot Nothing Then pPrd.Update()
                    pPrdRateGroup.Update()

                End Try
                ' Reached after either branch succeeds. An exception from the insert branch skips
                ' this and goes straight to the outer handler.
                trans.Commit()
                ' Clearing the variable after the commit means the outer handler rolls back only a
                ' transaction that is still open for the failing row.
                trans = Nothing
            Next
            ' Reached only when every row has been committed.
            Return True
        Catch ex As Exception
            ' The failure is logged with no transaction passed, before the rollback below.
            Me.UpdateErrorDescInSyncErrorLog(con, Nothing, ErrorType.Master, strtblname, Util.FormatErrorMessage(ex, ErrorMsgFormat.Normal), TransDateTime)
            If (Not trans Is Nothing) Then
                ' Undoes only the current row. Earlier rows were already committed in their own
                ' transactions.
                trans.Rollback()
            End If
            ' The user sees the same formatted message that was logged, and the method reports
            ' failure to its caller.
            XtraMessageBox.Show(Util.FormatErrorMessage(ex, ErrorMsgFormat.Normal), msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        End Try
    End Function

End Class
