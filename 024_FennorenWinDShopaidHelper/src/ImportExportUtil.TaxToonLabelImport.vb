' Imports master-data rows from a DataTable into tax records and label records, matching each row
' to an existing record by its code or creating a new one when the lookup throws a not-found
' exception. Each row runs in its own transaction that is opened, updated and committed before the
' next row starts, so rows committed earlier remain saved if a later row fails. Only columns
' present in the table with non-null values overwrite record properties. Names of absent columns
' are collected on the first row and handed once to WriteErrorDescription. Any other exception is
' logged through UpdateErrorDescInSyncErrorLog, the open row transaction is rolled back, and False
' is returned.
Imports Fennoren.Win.DShopaid.ImportExportHelper
Imports Fennoren.Win.DShopaid.Data4Sql
Imports System.Text
Imports DevExpress.XtraEditors
Imports Fennoren.Win.DShopaid.Lib
Imports DevExpress.XtraBars
Imports Fennoren.Win.DShopaid
Imports Fennoren.DShopaid.Data4Sql
Imports System.IO.File
Imports System.Data.SqlClient

Partial Public Class ImportExportUtil


    ''' <summary>
    ''' Returns True only when every row of dt has been saved and committed. The incoming trans
    ''' argument is replaced by a fresh transaction for each row, so its value on entry is never
    ''' used. A missing Taxcode column, or a null Taxcode that CInt cannot convert, raises an
    ''' exception other than TaxNotFoundException and ends the whole import through the outer
    ''' handler.
    ''' </summary>
    Private Function TaxImport(ByVal dt As DataTable, ByVal Transdate As String, ByVal con As System.Data.IDbConnection, ByVal trans As System.Data.IDbTransaction, Optional ByVal TransDateTime As DateTime = Nothing) As Boolean

        Dim i As Integer
        ' Accumulates a comma-terminated list of expected column names that dt lacks, for example
        ' "Surcharge,CESS," when those two columns are absent.
        Dim strbldr As New StringBuilder()
        Dim tax As Fennoren.DShopaid.Data4Sql.Tax
        Dim TaxCode As Integer
        Dim TableName As String = "Tax"
        Try
            ' Zero rows skip the loop, so WriteErrorDescription is never called and the function
            ' returns True.
            For i = 0 To dt.Rows.Count - 1
                ' Opening one transaction per row confines a failure to the current row, while all
                ' earlier rows are already committed.
                trans = con.BeginTransaction()
                Try

                    ' The lookup filter is built as text, so a Taxcode of 7 becomes "TaxCode = 7".
                    ' Only TaxNotFoundException is caught here, and any other error from the
                    ' constructor reaches the outer handler.
                    tax = New Fennoren.DShopaid.Data4Sql.Tax("TaxCode = " & CInt(dt.Rows(i)("Taxcode")), con, trans, False)
                Catch ex As Fennoren.DShopaid.TaxNotFoundException
                    ' In the not-found case a new Tax is bound to the same connection and row
                    ' transaction. Its key is taken from the row, and the remaining fields are
                    ' filled from the columns below.
                    TaxCode = dt.Rows(i)("Taxcode")
                    tax = New Fennoren.DShopaid.Data4Sql.Tax(con, trans)
                    tax.Taxcode = TaxCode

                End Try

                ' Each field follows the same rule. A present, non-null column overwrites the
                ' property, a present null column leaves the loaded or default value untouched,
                ' and an absent column only records its name.
                If dt.Columns.Contains("Description") Then
                    If Not IsDBNull(dt.Rows(i)("Description")) Then
                        tax.Description = dt.Rows(i)("Description")


                    End If
                Else
                    ' The column set is the same for every row, so missing names are recorded only
                    ' on row 0 to avoid repeating them in the list.
                    If i = 0 Then
                        strbldr.Append("Description,")
                    End If
                End If


                If dt.Columns.Contains("Centralsalestax") Then
                    If Not IsDBNull(dt.Rows(i)("Centralsalestax")) Then
                        tax.Centralsalestax = dt.Rows(i)("Centralsalestax")

                    End If
                Else
                    If i = 0 Then
                        strbldr.Append("Centralsalestax,")
                    End If

                End If


                If dt.Columns.Contains("Localsalestax") Then
                    If Not IsDBNull(dt.Rows(i)("Localsalestax")) Then
                        tax.Localsalestax = dt.Rows(i)("Localsalestax")

                    End If
                Else
                    If i = 0 Then
                        strbldr.Append("Localsalestax,")
                    End If

                End If


                If dt.Columns.Contains("Surcharge") Then
                    If Not IsDBNull(dt.Rows(i)("Surcharge")) Then
                        tax.Surcharge = dt.Rows(i)("Surcharge")

                    End If


                Else
                    If i = 0 Then
                        strbldr.Append("Surcharge,")
                    End If
                End If


                If dt.Columns.Contains("Taxonmrp") Then
                    If Not IsDBNull(dt.Rows(i)("Taxonmrp")) Then
                        tax.Taxonmrp = dt.Rows(i)("Taxonmrp")

                    End If

                Else
                    If i = 0 Then
                        strbldr.Append("Taxonmrp,")
                    End If
                End If


                If dt.Columns.Contains("InActive") Then
                    If Not IsDBNull(dt.Rows(i)("InActive")) Then
                        ' CBool accepts numeric or boolean text, so 1 or "True" gives True and 0
                        ' or "False" gives False. A value that cannot be converted throws and ends
                        ' the import.
                        If CBool(dt.Rows(i)("InActive")) Then
                            tax.InActive = True

                        Else
                            tax.InActive = False
                        End If
                    End If


                Else
                    ' Unlike the other fields, a missing InActive column changes data on every
                    ' row: each imported or matched tax is marked inactive, not just the first.
                    tax.InActive = True
                    If i = 0 Then
                        strbldr.Append("InActive,")
                    End If
                End If


                If dt.Columns.Contains("Mrpinclusive") Then
                    If Not IsDBNull(dt.Rows(i)("Mrpinclusive")) Then
                        tax.Mrpinclusive = dt.Rows(i)("Mrpinclusive")

                    End If

                Else
                    If i = 0 Then
                        strbldr.Append("Mrpinclusive,")
                    End If
                End If


                If dt.Columns.Contains("CreationDate") Then
                    If Not IsDBNull(dt.Rows(i)("CreationDate")) Then
                        tax.CreationDate = dt.Rows(i)("CreationDate")

                    End If

                Else
                    If i = 0 Then
                        strbldr.Append("CreationDate,")
                    End If
                End If


                If dt.Columns.Contains("ModifiedDate") Then
                    If Not IsDBNull(dt.Rows(i)("ModifiedDate")) Then
                        tax.ModifiedDate = dt.Rows(i)("ModifiedDate")

                    End If

                Else
                    If i = 0 Then
                        strbldr.Append("ModifiedDate,")
                    End If
                End If

                If dt.Columns.Contains("CreatedbyUser") Then
                    If Not IsDBNull(dt.Rows(i)("CreatedbyUser")) Then
                        tax.CreatedbyUser = dt.Rows(i)("CreatedbyUser")

                    End If

                Else
                    If i = 0 Then
                        strbldr.Append("CreatedbyUser,")
                    End If
                End If


                If dt.Columns.Contains("ModifiedbyUser") Then
                    If Not IsDBNull(dt.Rows(i)("ModifiedbyUser")) Then
                        tax.ModifiedbyUser = dt.Rows(i)("ModifiedbyUser")

                    End If

                Else
                    If i = 0 Then
                        strbldr.Append("ModifiedbyUser,")
                    End If
                End If


                If dt.Columns.Contains("Taxmode") Then
                    If Not IsDBNull(dt.Rows(i)("Taxmode")) Then
                        tax.Taxmode = dt.Rows(i)("Taxmode")

                    End If

                Else
                    If i = 0 Then
                        strbldr.Append("Taxmode,")
                    End If
                End If


                If dt.Columns.Contains("OldCode") Then
                    If Not IsDBNull(dt.Rows(i)("OldCode")) Then
                        tax.OldCode = dt.Rows(i)("OldCode")

                    End If

                Else
                    If i = 0 Then
                        strbldr.Append("OldCode,")
                    End If
                End If

                If dt.Columns.Contains("TaxApplicable") Then
                    If Not IsDBNull(dt.Rows(i)("TaxApplicable")) Then
                        tax.TaxApplicable = dt.Rows(i)("TaxApplicable")

                    End If

                Else
                    If i = 0 Then
                        strbldr.Append("TaxApplicable,")
                    End If
                End If


                If dt.Columns.Contains("CommodityCode") Then
                    If Not IsDBNull(dt.Rows(i)("CommodityCode")) Then
                        tax.CommodityCode = dt.Rows(i)("CommodityCode")

                    End If

                Else
                    If i = 0 Then
                        strbldr.Append("CommodityCode,")
                    End If
                End If


                If dt.Columns.Contains("CESS") Then
                    If Not IsDBNull(dt.Rows(i)("CESS")) Then
                        tax.CESS = dt.Rows(i)("CESS")

                    End If

                Else
                    If i = 0 Then
                        strbldr.Append("CESS,")
                    End If
                End If


                If dt.Columns.Contains("SurchargeOnTCS") Then
                    If Not IsDBNull(dt.Rows(i)("SurchargeOnTCS")) Then
                        tax.SurchargeOnTCS = dt.Rows(i)("SurchargeOnTCS")

                    End If

                Else
                    If i = 0 Then
                        strbldr.Append("SurchargeOnTCS,")
                    End If
                End If

                If dt.Columns.Contains("ServiceTax") Then
                    If Not IsDBNull(dt.Rows(i)("ServiceTax")) Then
                        tax.ServiceTax = dt.Rows(i)("ServiceTax")

                    End If

                Else
                    If i = 0 Then
                        strbldr.Append("ServiceTax,")
                    End If
                End If

                If dt.Columns.Contains("EffectiveTaxPercentage") Then
                    If Not IsDBNull(dt.Rows(i)("EffectiveTaxPercentage")) Then
                        tax.EffectiveTaxPercentage = dt.Rows(i)("EffectiveTaxPercentage")

                    End If

                Else
                    If i = 0 Then
                        strbldr.Append("EffectiveTaxPercentage,")
                    End If
                End If

                ' The missing-column list is complete once row 0 has been mapped. It is passed
                ' with row 0's transaction, so it is written before that row's Update and Commit.
                If i = 0 Then
                    WriteErrorDescription(strbldr, TableName, con, trans, TransDateTime)

                End If

                ' Save first, then commit. If Update throws, the row transaction is still open and
                ' gets rolled back in the outer handler.
                tax.Update()
                trans.Commit()
                ' Clearing the committed transaction stops the outer handler from trying to roll
                ' back a transaction that has already completed.
                trans = Nothing

            Next

            Return True

        Catch ex As Exception
            ' The failure is logged as a Master error against the "Tax" table before rollback, so
            ' the log call receives the connection but no transaction.
            UpdateErrorDescInSyncErrorLog(con, Nothing, Fennoren.Win.DShopaid.Helper.ImportExportUtil.ErrorType.Master, TableName, Util.FormatErrorMessage(ex, ErrorMsgFormat.ExtendedMessage), TransDateTime)

            ' trans is Nothing here when the failure happened between rows or before the first
            ' BeginTransaction, for example when BeginTransaction itself threw.
            If Not trans Is Nothing Then
                trans.Rollback()
            End If

            ' The tax import shows the formatted error to the user as well as logging it; the
            ' label import below only logs it.
            DevExpress.XtraEditors.XtraMessageBox.Show(Util.FormatErrorMessage(ex, ErrorMsgFormat.ExtendedMessage), msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)

            Return False
        End Try

    End Function
    ''' <summary>
    ''' Uses the same per-row transaction pattern as TaxImport but with a different matching scheme.
    ''' The whole mapping and Update run inside the Try that catches ToonLabelNotFoundException, and
    ''' the catch block rebuilds the row as a new record. Source columns CreatedOn, CreatedBy,
    ''' ModifiedOn and ModifiedBy feed the properties CreationDate, CreatedbyUser, ModifiedDate and
    ''' ModifiedbyUser. A failure is logged and rolled back but no message is shown.
    ''' </summary>
    Private Function ToonLabelImport(ByVal dt As DataTable, ByVal Transdate As String, ByVal con As System.Data.IDbConnection, ByVal trans As System.Data.IDbTransaction, Optional ByVal TransDateTime As DateTime = Nothing) As Boolean

        Dim i As Integer
        Dim strbldr As New StringBuilder()
        Dim toonLabel As Fennoren.DShopaid.Data4Sql.ToonLabel

        ' This name labels both the missing-column report and sync error log entries for this
        ' import.
        Dim TableName As String = "ToonLabelMaster"
        Try
            For i = 0 To dt.Rows.Count - 1
                ' As in TaxImport, the incoming trans is overwritten and every row gets its own
                ' transaction.
                trans = con.BeginTransaction()
                Try


                    ' Val reads only the leading numeric part of the code, so "12A" filters as
                    ' "ToonLabelCode=12" and non-numeric text filters as "ToonLabelCode=0".
                    toonLabel = New Fennoren.DShopaid.Data4Sql.ToonLabel("ToonLabelCode=" & Val(dt.Rows(i)("ToonLabelCode")), con, trans, True)

                    If dt.Columns.Contains("ToonLabelDescription") Then
                        If Not IsDBNull(dt.Rows(i)("ToonLabelDescription")) Then
                            toonLabel.ToonLabelDescription = dt.Rows(i)("ToonLabelDescription")


                        End If
                    Else
                        If i = 0 Then
                            strbldr.Append("ToonLabelDescription,")
                        End If

                    End If
                    If dt.Columns.Contains("Abbreviation") Then
                        If Not IsDBNull(dt.Rows(i)("Abbreviation")) Then
                            toonLabel.Abbreviation = dt.Rows(i)("Abbreviation")


                        End If
                    Else
                        If i = 0 Then
                            strbldr.Append("Abbreviation,")
                        End If
                    End If
                    ' Creation and modification audit fields come from differently named source
                    ' columns and are copied onto the record's own property names.
                    If dt.Columns.Contains("CreatedOn") Then
                        If Not IsDBNull(dt.Rows(i)("CreatedOn")) Then
                            toonLabel.CreationDate = dt.Rows(i)("CreatedOn")


                        End If
                    Else
                        If i = 0 Then
                            strbldr.Append("CreatedOn,")
                        End If
                    End If
                    If dt.Columns.Contains("CreatedBy") Then
                        If Not IsDBNull(dt.Rows(i)("CreatedBy")) Then
                            toonLabel.CreatedbyUser = dt.Rows(i)("CreatedBy")


                        End If
                    Else
                        If i = 0 Then
                            strbldr.Append("CreatedBy,")
                        End If
                    End If
                    If dt.Columns.Contains("ModifiedOn") Then
                        If Not IsDBNull(dt.Rows(i)("ModifiedOn")) Then
                            toonLabel.ModifiedDate = dt.Rows(i)("ModifiedOn")


                        End If
                    Else
                        If i = 0 Then
                            strbldr.Append("ModifiedOn,")
                        End If
                    End If
                    If dt.Columns.Contains("ModifiedBy") Then
                        If Not IsDBNull(dt.Rows(i)("ModifiedBy")) Then
                            toonLabel.ModifiedbyUser = dt.Rows(i)("ModifiedBy")


                        End If
                    Else
                        If i = 0 Then
                            strbldr.Append("ModifiedBy,")
                        End If
                    End If
                    If dt.Columns.Contains("IsActive") Then
                        If Not IsDBNull(dt.Rows(i)("IsActive")) Then
                            toonLabel.isActive = dt.Rows(i)("IsActive")


                        End If
                    Else
                        If i = 0 Then
                            strbldr.Append("IsActive,")
                        End If
                    End If

                    ' Row 0 reports the columns missing for an existing label. On the not-found
                    ' path the report is instead issued at the end of the catch block.
                    If i = 0 Then
                        WriteErrorDescription(strbldr, TableName, con, trans, TransDateTime)

                    End If


                    ' An existing label is saved here. Control reaches the Commit below only when
                    ' this Update and every earlier step succeed, or when the catch block
                    ' completes.
                    toonLabel.Update()

                Catch ex As Fennoren.DShopaid.ToonLabelNotFoundException
                    ' The not-found path creates a blank label on the same connection and
                    ' transaction. It repeats the field mapping, and sets the key only here, from
                    ' the raw cell value instead of the Val-parsed one.
                    toonLabel = New Fennoren.DShopaid.Data4Sql.ToonLabel(con, trans)
                    ' ToonLabelCode appears in the missing-column list only on this path, because
                    ' the lookup above reads it directly.
                    If dt.Columns.Contains("ToonLabelCode") Then
                        If Not IsDBNull(dt.Rows(i)("ToonLabelCode")) Then
                            toonLabel.ToonLabelCode = dt.Rows(i)("ToonLabelCode")


                        End If
                    Else
                        If i = 0 Then
                            strbldr.Append("ToonLabelCode,")
                        End If
                    End If

                    ' This mirrors the mapping in the existing-record branch. Any column change
                    ' made there must be made here too, or new and updated labels will differ.
                    If dt.Columns.Contains("ToonLabelDescription") Then
                        If Not IsDBNull(dt.Rows(i)("ToonLabelDescription")) Then
                            toonLabel.ToonLabelDescription = dt.Rows(i)("ToonLabelDescription")


                        End If
                    Else
                        If i = 0 Then
                            strbldr.Append("ToonLabelDescription,")
                        End If

                    End If
                    If dt.Columns.Contains("Abbreviation") Then
                        If Not IsDBNull(dt.Rows(i)("Abbreviation")) Then
                            toonLabel.Abbreviation = dt.Rows(i)("Abbreviation")


                        End If
                    Else
                        If i = 0 Then
                            strbldr.Append("Abbreviation,")
                        End If
                    End If
                    If dt.Columns.Contains("CreatedOn") Then
                        If Not IsDBNull(dt.Rows(i)("CreatedOn")) Then
                            toonLabel.CreationDate = dt.Rows(i)("CreatedOn")


                        End If
                    Else
                        If i = 0 Then
                            strbldr.Append("CreatedOn,")
                        End If
                    End If
                    If dt.Columns.Contains("CreatedBy") Then
                        If Not IsDBNull(dt.Rows(i)("CreatedBy")) Then
                            toonLabel.CreatedbyUser = dt.Rows(i)("CreatedBy")


                        End If
                    Else
                        If i = 0 Then
                            strbldr.Append("CreatedBy,")
                        End If
                    End If
                    If dt.Columns.Contains("ModifiedOn") Then
                        If Not IsDBNull(dt.Rows(i)("ModifiedOn")) Then
                            toonLabel.ModifiedDate = dt.Rows(i)("ModifiedOn")


                        End If
                    Else
                        If i = 0 Then
                            strbldr.Append("ModifiedOn,")
                        End If
                    End If
                    If dt.Columns.Contains("ModifiedBy") Then
                        If Not IsDBNull(dt.Rows(i)("ModifiedBy")) Then
                            toonLabel.ModifiedbyUser = dt.Rows(i)("ModifiedBy")


                        End If
                    Else
                        If i = 0 Then
                            strbldr.Append("ModifiedBy,")
                        End If
                    End If
                    If dt.Columns.Contains("IsActive") Then
                        If Not IsDBNull(dt.Rows(i)("IsActive")) Then
                            toonLabel.isActive = dt.Rows(i)("IsActive")


                        End If
                    Else
                        If i = 0 Then
                            strbldr.Append("IsActive,")
                        End If
                    End If

                    ' Runs only when row 0 took the not-found path, so the report is issued once
                    ' on whichever branch handled the first row.
                    If i = 0 Then
                        WriteErrorDescription(strbldr, TableName, con, trans, TransDateTime)

                    End If


                    ' Any exception thrown by this Update, or elsewhere in the catch block, is not
                    ' caught locally and goes to the outer handler, which rolls back the row.
                    toonLabel.Update()
                End Try

                ' The commit sits after End Try, so it covers both the update of an existing label
                ' and the insert of a new one.
                trans.Commit()
                ' Cleared so that a failure on the next row before its BeginTransaction does not
                ' roll back this already-committed transaction.
                trans = Nothing
            Next

            Return True


        Catch ex As Exception
            ' The log entry uses the table name "ToonLabelMaster" and the same Master error type
            ' and formatting as the tax import.
            UpdateErrorDescInSyncErrorLog(con, Nothing, Fennoren.Win.DShopaid.Helper.ImportExportUtil.ErrorType.Master, TableName, Util.FormatErrorMessage(ex, ErrorMsgFormat.ExtendedMessage), TransDateTime)


            If Not trans Is Nothing Then
                trans.Rollback()
            End If

            ' False tells the caller that at least one row was not saved. Rows before it stay
            ' committed.
            Return False
        End Try

    End Function

End Class
