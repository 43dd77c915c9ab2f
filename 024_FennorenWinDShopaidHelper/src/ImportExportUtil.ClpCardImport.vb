' Imports a CLP card master table from a DataTable into the database, one row at a time. For each
' row the method looks up the card by its CLPCode, copies every recognised non-null column onto it
' and saves it. When the lookup raises CLPCardNotFoundException, the same copying is done onto a
' fresh CLPCard instead. Each row runs in its own transaction, which is committed before the next
' row starts, so rows already processed stay saved if a later row fails. Column names absent from
' the table are collected during the first row and reported once, and any failure is logged
' against ClpCardMaster before the current transaction is rolled back.
Imports System.Data
Imports System.Data.SqlClient
Imports System.Text
Imports FennorenDotNet.DB

Imports FennorenDotNet.Logging

Imports FennorenDotNet.DB.UtilityFunctions
Imports Fennoren.Win.Shopaid4Sql

Imports Fennoren.DShopaid.Data4Sql.DbOps
Imports Fennoren.DShopaid.Win
Imports System.Data.OleDb
Imports System.Windows.Forms
Imports DevExpress.XtraEditors
Imports Fennoren.DShopaid.Data4Sql
Imports Fennoren.DShopaid
Imports Fennoren.DShopaid.Util

Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win.Spread
Imports Fennoren.DShopaid.SysConfig
Imports Fennoren.DShopaid.Exceptions
Imports Fennoren.DShopaid.AppMsg
Imports FennorenDotNet.Threading
Imports Fennoren.DShopaid.Data
Imports Fennoren.DShopaid.Win.Data4Sql

Partial Public Class ImportExportUtil

#Region "Import and export master"

#Region "Import master"

        ''' <summary>
        ''' Returns True once every row has been committed and False after the first failure; with
        ''' an empty table the loop never runs and the result is True. The trans argument is
        ''' replaced at the start of each row, so what the caller passes is not the transaction the
        ''' rows are written in. con must already be open for BeginTransaction to succeed.
        ''' TransDateTime is only forwarded to the reporting and logging calls.
        ''' </summary>
        Private Function ClpCardMaster(ByVal dt As DataTable, ByVal Transdate As String, ByVal con As IDbConnection, ByVal trans As IDbTransaction, Optional ByVal TransDateTime As DateTime = Nothing) As Boolean
            ' Holds the card for the current row; the not-found handler reassigns it so the copied
            ' values go to a new object.
            Dim card As CLPCard
            ' Collects the names of expected columns that the table lacks, each followed by a
            ' comma, e.g. "CreatedBy,ModifiedBy," when both are absent. It is filled only while i
            ' is 0 because the columns are the same for every row.
            Dim sbFldNames As New Text.StringBuilder
            ' Used as the table name both in the missing-column report and in the error log.
            Dim tablename As String = "ClpCardMaster"
            Try
                ' Rows are processed in table order, so if row k fails, rows 0 to k-1 are already
                ' saved and rows after k are never read.
                For i As Integer = 0 To dt.Rows.Count - 1
                    ' A fresh transaction per row makes each row's save atomic. The commit below
                    ' ends it and clears the variable, so the outer handler rolls back only the
                    ' row in progress.
                    trans = con.BeginTransaction()
                    Try
                        ' Val takes the leading number of the cell, so a CLPCode of 15 or "15"
                        ' gives the filter "CLPCode=15". When no card matches and
                        ' CLPCardNotFoundException is raised, control jumps to the handler below,
                        ' and none of the field copying here takes effect.
                        card = New CLPCard("CLPCode=" & Val(dt.Rows(i)("CLPCode")), con, trans, True)
                        ' Each block follows the same rule. A column that exists and holds a value
                        ' overwrites the card's property. A DBNull cell leaves the property as
                        ' loaded, so existing data is kept rather than cleared. A missing column
                        ' is only noted for the report.
                        If dt.Columns.Contains("CLPCode") Then
                            If Not IsDBNull(dt.Rows(i)("CLPCode")) Then
                                ' CInt rounds fractions to the nearest even integer, so 2.5
                                ' becomes 2 and 3.5 becomes 4. Text that is not numeric throws,
                                ' which ends the whole import in the outer handler.
                                card.CLPCode = CInt(dt.Rows(i)("CLPCode"))
                            End If
                        Else
                            ' A missing column is reported once and never stops a row from being
                            ' saved; the property simply keeps its loaded or default value.
                            If i = 0 Then sbFldNames.Append("CLPCode,")
                        End If
                        If dt.Columns.Contains("CLPDesc") Then
                            If Not IsDBNull(dt.Rows(i)("CLPDesc")) Then
                                ' CStr stores the cell's text as it is; a numeric cell becomes its
                                ' string form.
                                card.CLPDesc = CStr(dt.Rows(i)("CLPDesc"))
                            End If
                        Else
                            If i = 0 Then sbFldNames.Append("CLPDesc,")
                        End If
                        If dt.Columns.Contains("CLPTypeCode") Then
                            If Not IsDBNull(dt.Rows(i)("CLPTypeCode")) Then
                                card.CLPTypeCode = CInt(dt.Rows(i)("CLPTypeCode"))
                            End If
                        Else
                            If i = 0 Then sbFldNames.Append("CLPTypeCode,")
                        End If
                        If dt.Columns.Contains("CLPCardRate") Then
                            If Not IsDBNull(dt.Rows(i)("CLPCardRate")) Then
                                ' CDbl keeps fractional rates unchanged. A non-numeric cell throws
                                ' and aborts the import at this row.
                                card.CLPCardRate = CDbl(dt.Rows(i)("CLPCardRate"))
                            End If
                        Else
                            If i = 0 Then sbFldNames.Append("CLPCardRate,")
                        End If
                        If dt.Columns.Contains("CLPCardRate4Reissue") Then
                            If Not IsDBNull(dt.Rows(i)("CLPCardRate4Reissue")) Then
                                card.CLPCardRate4Reissue = CDbl(dt.Rows(i)("CLPCardRate4Reissue"))
                            End If
                        Else
                            If i = 0 Then sbFldNames.Append("CLPCardRate4Reissue,")
                        End If
                        If dt.Columns.Contains("CLPValueToLoad") Then
                            If Not IsDBNull(dt.Rows(i)("CLPValueToLoad")) Then
                                card.CLPValueToLoad = CDbl(dt.Rows(i)("CLPValueToLoad"))
                            End If
                        Else
                            If i = 0 Then sbFldNames.Append("CLPValueToLoad,")
                        End If
                        If dt.Columns.Contains("CLPValidity") Then
                            If Not IsDBNull(dt.Rows(i)("CLPValidity")) Then
                                card.CLPValidity = CInt(dt.Rows(i)("CLPValidity"))
                            End If
                        Else
                            If i = 0 Then sbFldNames.Append("CLPValidity,")
                        End If
                        If dt.Columns.Contains("CLPRedemptionValidity") Then
                            If Not IsDBNull(dt.Rows(i)("CLPRedemptionValidity")) Then
                                card.CLPRedemptionValidity = CInt(dt.Rows(i)("CLPRedemptionValidity"))
                            End If
                        Else
                            If i = 0 Then sbFldNames.Append("CLPRedemptionValidity,")
                        End If
                        If dt.Columns.Contains("CLPLevel") Then
                            If Not IsDBNull(dt.Rows(i)("CLPLevel")) Then
                                card.CLPLevel = CInt(dt.Rows(i)("CLPLevel"))
                            End If
                        Else
                            If i = 0 Then sbFldNames.Append("CLPLevel,")
                        End If
                        If dt.Columns.Contains("CLPMasterType") Then
                            If Not IsDBNull(dt.Rows(i)("CLPMasterType")) Then
                                card.CLPMasterType = CInt(dt.Rows(i)("CLPMasterType"))
                            End If
                        Else
                            If i = 0 Then sbFldNames.Append("CLPMasterType,")
                        End If
                        If dt.Columns.Contains("MaximumDiscountValue") Then
                            If Not IsDBNull(dt.Rows(i)("MaximumDiscountValue")) Then
                                card.MaximumDiscountValue = CDbl(dt.Rows(i)("MaximumDiscountValue"))
                            End If
                        Else
                            If i = 0 Then sbFldNames.Append("MaximumDiscountValue,")
                        End If
                        If dt.Columns.Contains("Value4OnePoint") Then
                            If Not IsDBNull(dt.Rows(i)("Value4OnePoint")) Then
                                card.Value4OnePoint = CDbl(dt.Rows(i)("Value4OnePoint"))
                            End If
                        Else
                            If i = 0 Then sbFldNames.Append("Value4OnePoint,")
                        End If
                        If dt.Columns.Contains("RedeemValue4OnePoint") Then
                            If Not IsDBNull(dt.Rows(i)("RedeemValue4OnePoint")) Then
                                card.RedeemValue4OnePoint = CDbl(dt.Rows(i)("RedeemValue4OnePoint"))
                            End If
                        Else
                            If i = 0 Then sbFldNames.Append("RedeemValue4OnePoint,")
                        End If
                        If dt.Columns.Contains("CreatedOn") Then
                            If Not IsDBNull(dt.Rows(i)("CreatedOn")) Then
                                ' CDate parses string cells with the current culture, so the same
                                ' text can give different dates on machines with different
                                ' regional settings.
                                card.CreatedOn = CDate(dt.Rows(i)("CreatedOn"))
                            End If
                        Else
                            If i = 0 Then sbFldNames.Append("CreatedOn,")
                        End If
                        If dt.Columns.Contains("CreatedBy") Then
                            If Not IsDBNull(dt.Rows(i)("CreatedBy")) Then
                                card.CreatedBy = CStr(dt.Rows(i)("CreatedBy"))
                            End If
                        Else
                            If i = 0 Then sbFldNames.Append("CreatedBy,")
                        End If
                        If dt.Columns.Contains("ModifiedOn") Then
                            If Not IsDBNull(dt.Rows(i)("ModifiedOn")) Then
                                card.ModifiedOn = CDate(dt.Rows(i)("ModifiedOn"))
                            End If
                        Else
                            If i = 0 Then sbFldNames.Append("ModifiedOn,")
                        End If
                        If dt.Columns.Contains("ModifiedBy") Then
                            If Not IsDBNull(dt.Rows(i)("ModifiedBy")) Then
                                card.ModifiedBy = CStr(dt.Rows(i)("ModifiedBy"))
                            End If
                        Else
                            If i = 0 Then sbFldNames.Append("ModifiedBy,")
                        End If
                        If dt.Columns.Contains("ReferenceProductCode") Then
                            If Not IsDBNull(dt.Rows(i)("ReferenceProductCode")) Then
                                card.ReferenceProductCode = CInt(dt.Rows(i)("ReferenceProductCode"))
                            End If
                        Else
                            If i = 0 Then sbFldNames.Append("ReferenceProductCode,")
                        End If
                        If dt.Columns.Contains("CanRedeem") Then
                            If Not IsDBNull(dt.Rows(i)("CanRedeem")) Then
                                ' CBool maps a numeric 0 to False and any other number to True,
                                ' and it also accepts "True" or "False" text.
                                card.CanRedeem = CBool(dt.Rows(i)("CanRedeem"))
                            End If
                        Else
                            If i = 0 Then sbFldNames.Append("CanRedeem,")
                        End If
                        ' DataColumnCollection name lookup ignores case when only one column
                        ' matches, so a column named IsActive is also found here.
                        If dt.Columns.Contains("isactive") Then
                            If Not IsDBNull(dt.Rows(i)("isactive")) Then
                                card.IsActive = CBool(dt.Rows(i)("isactive"))
                            End If
                        Else
                            If i = 0 Then sbFldNames.Append("isactive,")
                        End If
                        If dt.Columns.Contains("CLPAccumulationTimeGap") Then
                            If Not IsDBNull(dt.Rows(i)("CLPAccumulationTimeGap")) Then
                                card.CLPAccumulationTimeGap = CInt(dt.Rows(i)("CLPAccumulationTimeGap"))
                            End If
                        Else
                            If i = 0 Then sbFldNames.Append("CLPAccumulationTimeGap,")
                        End If
                        If dt.Columns.Contains("CLPPrefix") Then
                            If Not IsDBNull(dt.Rows(i)("CLPPrefix")) Then
                                card.CLPPrefix = CStr(dt.Rows(i)("CLPPrefix"))
                            End If
                        Else
                            If i = 0 Then sbFldNames.Append("CLPPrefix,")
                        End If
                        ' Runs only for the first row, after every column has been checked, so the
                        ' list is complete by then. It receives the row's transaction, so anything
                        ' it writes through that transaction commits or rolls back with the row.
                        If i = 0 Then WriteErrorDescription(sbFldNames, tablename, con, trans, TransDateTime)
                        ' Saves the looked-up card with the copied values inside the row's
                        ' transaction.
                        card.Update()
                    Catch ex As CLPCardNotFoundException
                        ' Reached when the card lookup raises CLPCardNotFoundException. It builds
                        ' an empty card on the same connection and transaction, and the blocks
                        ' below repeat the update path's mapping so that both paths store the same
                        ' fields.
                        card = New CLPCard(con, trans)
                        ' On this path a DBNull cell leaves the property at the new object's
                        ' default, since there is no loaded value to keep.
                        If dt.Columns.Contains("CLPCode") Then
                            If Not IsDBNull(dt.Rows(i)("CLPCode")) Then
                                card.CLPCode = CInt(dt.Rows(i)("CLPCode"))
                            End If
                        Else
                            If i = 0 Then sbFldNames.Append("CLPCode,")
                        End If
                        If dt.Columns.Contains("CLPDesc") Then
                            If Not IsDBNull(dt.Rows(i)("CLPDesc")) Then
                                card.CLPDesc = CStr(dt.Rows(i)("CLPDesc"))
                            End If
                        Else
                            If i = 0 Then sbFldNames.Append("CLPDesc,")
                        End If
                        If dt.Columns.Contains("CLPTypeCode") Then
                            If Not IsDBNull(dt.Rows(i)("CLPTypeCode")) Then
                                card.CLPTypeCode = CInt(dt.Rows(i)("CLPTypeCode"))
                            End If
                        Else
                            If i = 0 Then sbFldNames.Append("CLPTypeCode,")
                        End If
                        If dt.Columns.Contains("CLPCardRate") Then
                            If Not IsDBNull(dt.Rows(i)("CLPCardRate")) Then
                                card.CLPCardRate = CDbl(dt.Rows(i)("CLPCardRate"))
                            End If
                        Else
                            If i = 0 Then sbFldNames.Append("CLPCardRate,")
                        End If
                        If dt.Columns.Contains("CLPCardRate4Reissue") Then
                            If Not IsDBNull(dt.Rows(i)("CLPCardRate4Reissue")) Then
                                card.CLPCardRate4Reissue = CDbl(dt.Rows(i)("CLPCardRate4Reissue"))
                            End If
                        Else
                            If i = 0 Then sbFldNames.Append("CLPCardRate4Reissue,")
                        End If
                        If dt.Columns.Contains("CLPValueToLoad") Then
                            If Not IsDBNull(dt.Rows(i)("CLPValueToLoad")) Then
                                card.CLPValueToLoad = CDbl(dt.Rows(i)("CLPValueToLoad"))
                            End If
                        Else
                            If i = 0 Then sbFldNames.Append("CLPValueToLoad,")
                        End If
                        If dt.Columns.Contains("CLPValidity") Then
                            If Not IsDBNull(dt.Rows(i)("CLPValidity")) Then
                                card.CLPValidity = CInt(dt.Rows(i)("CLPValidity"))
                            End If
                        Else
                            If i = 0 Then sbFldNames.Append("CLPValidity,")
                        End If
                        If dt.Columns.Contains("CLPRedemptionValidity") Then
                            If Not IsDBNull(dt.Rows(i)("CLPRedemptionValidity")) Then
                                card.CLPRedemptionValidity = CInt(dt.Rows(i)("CLPRedemptionValidity"))
                            End If
                        Else
                            If i = 0 Then sbFldNames.Append("CLPRedemptionValidity,")
                        End If
                        If dt.Columns.Contains("CLPLevel") Then
                            If Not IsDBNull(dt.Rows(i)("CLPLevel")) Then
                                card.CLPLevel = CInt(dt.Rows(i)("CLPLevel"))
                            End If
                        Else
                            If i = 0 Then sbFldNames.Append("CLPLevel,")
                        End If
                        If dt.Columns.Contains("CLPMasterType") Then
                            If Not IsDBNull(dt.Rows(i)("CLPMasterType")) Then
                                card.CLPMasterType = CInt(dt.Rows(i)("CLPMasterType"))
                            End If
                        Else
                            If i = 0 Then sbFldNames.Append("CLPMasterType,")
                        End If
                        If dt.Columns.Contains("MaximumDiscountValue") Then
                            If Not IsDBNull(dt.Rows(i)("MaximumDiscountValue")) Then
                                card.MaximumDiscountValue = CDbl(dt.Rows(i)("MaximumDiscountValue"))
                            End If
                        Else
                            If i = 0 Then sbFldNames.Append("MaximumDiscountValue,")
                        End If
                        If dt.Columns.Contains("Value4OnePoint") Then
                            If Not IsDBNull(dt.Rows(i)("Value4OnePoint")) Then
                                card.Value4OnePoint = CDbl(dt.Rows(i)("Value4OnePoint"))
                            End If
                        Else
                            If i = 0 Then sbFldNames.Append("Value4OnePoint,")
                        End If
                        If dt.Columns.Contains("RedeemValue4OnePoint") Then
                            If Not IsDBNull(dt.Rows(i)("RedeemValue4OnePoint")) Then
                                card.RedeemValue4OnePoint = CDbl(dt.Rows(i)("RedeemValue4OnePoint"))
                            End If
                        Else
                            If i = 0 Then sbFldNames.Append("RedeemValue4OnePoint,")
                        End If
                        If dt.Columns.Contains("CreatedOn") Then
                            If Not IsDBNull(dt.Rows(i)("CreatedOn")) Then
                                card.CreatedOn = CDate(dt.Rows(i)("CreatedOn"))
                            End If
                        Else
                            If i = 0 Then sbFldNames.Append("CreatedOn,")
                        End If
                        If dt.Columns.Contains("CreatedBy") Then
                            If Not IsDBNull(dt.Rows(i)("CreatedBy")) Then
                                card.CreatedBy = CStr(dt.Rows(i)("CreatedBy"))
                            End If
                        Else
                            If i = 0 Then sbFldNames.Append("CreatedBy,")
                        End If
                        If dt.Columns.Contains("ModifiedOn") Then
                            If Not IsDBNull(dt.Rows(i)("ModifiedOn")) Then
                                card.ModifiedOn = CDate(dt.Rows(i)("ModifiedOn"))
                            End If
                        Else
                            If i = 0 Then sbFldNames.Append("ModifiedOn,")
                        End If
                        If dt.Columns.Contains("ModifiedBy") Then
                            If Not IsDBNull(dt.Rows(i)("ModifiedBy")) Then
                                card.ModifiedBy = CStr(dt.Rows(i)("ModifiedBy"))
                            End If
                        Else
                            If i = 0 Then sbFldNames.Append("ModifiedBy,")
                        End If
                        If dt.Columns.Contains("ReferenceProductCode") Then
                            If Not IsDBNull(dt.Rows(i)("ReferenceProductCode")) Then
                                card.ReferenceProductCode = CInt(dt.Rows(i)("ReferenceProductCode"))
                            End If
                        Else
                            If i = 0 Then sbFldNames.Append("ReferenceProductCode,")
                        End If
                        If dt.Columns.Contains("CanRedeem") Then
                            If Not IsDBNull(dt.Rows(i)("CanRedeem")) Then
                                card.CanRedeem = CBool(dt.Rows(i)("CanRedeem"))
                            End If
                        Else
                            If i = 0 Then sbFldNames.Append("CanRedeem,")
                        End If
                        If dt.Columns.Contains("isactive") Then
                            If Not IsDBNull(dt.Rows(i)("isactive")) Then
                                card.IsActive = CBool(dt.Rows(i)("isactive"))
                            End If
                        Else
                            If i = 0 Then sbFldNames.Append("isactive,")
                        End If
                        If dt.Columns.Contains("CLPAccumulationTimeGap") Then
                            If Not IsDBNull(dt.Rows(i)("CLPAccumulationTimeGap")) Then
                                card.CLPAccumulationTimeGap = CInt(dt.Rows(i)("CLPAccumulationTimeGap"))
                            End If
                        Else
                            If i = 0 Then sbFldNames.Append("CLPAccumulationTimeGap,")
                        End If
                        If dt.Columns.Contains("CLPPrefix") Then
                            If Not IsDBNull(dt.Rows(i)("CLPPrefix")) Then
                                card.CLPPrefix = CStr(dt.Rows(i)("CLPPrefix"))
                            End If
                        Else
                            If i = 0 Then sbFldNames.Append("CLPPrefix,")
                        End If
                        ' Mirrors the update path's first-row report for the case where row 0 has
                        ' no existing card.
                        If i = 0 Then WriteErrorDescription(sbFldNames, tablename, con, trans, TransDateTime)
                        ' Saves the new card in the row's transaction. An exception here is not
                        ' caught by the not-found handler and goes to the outer handler.
                        card.Update()
                    End Try
                    ' Commits this row before moving on, so the rows processed so far are kept
                    ' even if a later row fails.
                    trans.Commit()
                    ' Clearing the variable tells the outer handler there is no open transaction
                    ' to roll back if the failure happens before the next row begins one.
                    trans = Nothing

                Next
                ' Reached only when every row has been committed.
                Return True
            Catch ex As Exception
                ' Any failure lands here, including bad conversions, a missing lookup column and
                ' errors from Update. The first failing row stops the loop, so later rows are not
                ' attempted. The detailed message is logged as a master error for ClpCardMaster,
                ' with Nothing passed as the transaction.
                UpdateErrorDescInSyncErrorLog(con, Nothing, ErrorType.Master, tablename, Util.FormatErrorMessage(ex, ErrorMsgFormat.Detailed), TransDateTime)
                ' Rolls back only the row in progress; earlier rows were already committed and
                ' their variable cleared.
                If Not trans Is Nothing Then trans.Rollback()
                ' False tells the caller that the import stopped partway; rows before the failing
                ' one remain saved.
                Return False
            End Try
        End Function

#End Region

#End Region

End Class
