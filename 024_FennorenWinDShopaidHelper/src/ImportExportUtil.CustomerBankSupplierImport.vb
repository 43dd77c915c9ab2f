' Imports bank and supplier master rows from a DataTable into the database. Each method walks the
' table one row at a time and gives each row its own transaction. It loads the existing record by
' its code, or creates a new one when the lookup throws its not-found exception. It copies each
' column that is present and not null, then saves and commits. Optional columns missing from the
' table are collected on the first row and passed once to WriteErrorDescription. Any exception
' stops the import: it is logged through UpdateErrorDescInSyncErrorLog, the open row's transaction
' is rolled back, a message box is shown and False is returned.
Imports System.Text
Imports Fennoren
Imports System.Data
Imports System.Data.OleDb
Imports Fennoren.DShopaid
Imports Fennoren.DShopaid.Data4Sql
Imports Fennoren.DShopaid.Maintainence
Imports System.Data.SqlClient
Imports Fennoren.Win.ShopaidSettings
Imports Microsoft.VisualBasic.Information
Imports Microsoft.VisualBasic.FileIO
Imports Microsoft.VisualBasic.FileIO.FileSystem
Imports Microsoft.VisualBasic.ApplicationServices
Imports Fennoren.Win.Util
Imports Fennoren.Win.ShopaidExceptions
Imports Fennoren.Win.DShopaid.PrintSettings
Imports System.Net.Mail
Imports System.Web.Services
Imports Fennoren.Win.DShopaid.InwardCopies

Imports DevExpress.XtraEditors
Imports System.Windows.Forms
Imports DevExpress.XtraBars
Imports SpeechLib
Imports FarPoint.Win.Spread


Partial Public Class ImportExportUtil
#Region "Import"

    ''' <summary>
    ''' Upserts one CBank record per row of dt and returns True once every row is committed. The
    ''' trans argument is replaced at once by a new transaction per row, so a caller's transaction
    ''' is not used. Rows committed before a failure stay saved.
    ''' </summary>
    Private Function CustomerBankImport(ByVal dt As DataTable, ByVal Transdate As String, ByVal con As IDbConnection, ByVal trans As IDbTransaction, Optional ByVal TransDateTime As DateTime = Nothing) As Boolean
        ' Comma-terminated list of optional columns absent from dt, such as "Address1,Phone,". It
        ' is only filled while the first row is processed, because the column set is the same for
        ' every row.
        Dim strBadFieldNames As New System.Text.StringBuilder

        ' Table name passed to both WriteErrorDescription and the sync error log, so entries from
        ' this import can be told apart.
        Dim table As String = "CBank"
        Dim CBank As Data4Sql.CBank

        Try
            ' An empty table skips the loop, calls WriteErrorDescription nowhere and returns True.
            For intCount As Integer = 0 To dt.Rows.Count - 1
                ' A fresh transaction per row makes each bank an all-or-nothing unit. A later
                ' failure cannot undo banks already committed.
                trans = con.BeginTransaction

                Try
                    ' Single quotes in the code are doubled before they go into the filter, so O'B
                    ' becomes BankCode='O''B'. A code that is not found comes back as
                    ' CBankNotFoundException, which is handled just below.
                    CBank = New Data4Sql.CBank("BankCode='" & dt.Rows(intCount)("BankCode").ToString().Replace("'", "''") & "'", con, trans, True)
                Catch ex As CBankNotFoundException
                    ' The new record takes BankCode as an Integer. A value that cannot convert,
                    ' such as "B1" or DBNull, throws here and ends the whole import through the
                    ' outer Catch.
                    Dim BankCode As Integer = dt.Rows(intCount)("BankCode")
                    CBank = New Data4Sql.CBank(con, trans)
                    CBank.Bankcode = BankCode
                End Try
                ' BankName is read without a Columns.Contains check, so dt must have this column
                ' or the row fails. A null name leaves the loaded or default name unchanged.
                If Not IsDBNull(dt.Rows(intCount)("BankName")) Then
                    CBank.Bankname = dt.Rows(intCount)("BankName")
                End If

                ' Each optional column follows the same rule. If it is present and non-null, it
                ' overwrites the property. If it is present but null, the current value is kept.
                ' If it is absent, the column name is recorded once.
                If dt.Columns.Contains("Address1") Then
                    If Not IsDBNull(dt.Rows(intCount)("Address1")) Then
                        CBank.Address1 = dt.Rows(intCount)("Address1")
                    End If
                Else
                    ' The row index check stops the same missing column from being appended once
                    ' per row, for example "Address1," repeated for a table of 50 rows.
                    If intCount = 0 Then
                        strBadFieldNames.Append("Address1" & ",")
                    End If
                End If

                If dt.Columns.Contains("Address2") Then
                    If Not IsDBNull(dt.Rows(intCount)("Address2")) Then
                        CBank.Address2 = dt.Rows(intCount)("Address2")
                    End If
                Else
                    If intCount = 0 Then
                        strBadFieldNames.Append("Address2" & ",")
                    End If
                End If

                If dt.Columns.Contains("Address3") Then
                    If Not IsDBNull(dt.Rows(intCount)("Address3")) Then
                        CBank.Address3 = dt.Rows(intCount)("Address3")
                    End If
                Else
                    If intCount = 0 Then
                        strBadFieldNames.Append("Address3" & ",")
                    End If
                End If

                If dt.Columns.Contains("Citycode") Then
                    If Not IsDBNull(dt.Rows(intCount)("Citycode")) Then
                        CBank.Citycode = dt.Rows(intCount)("Citycode")
                    End If
                Else
                    If intCount = 0 Then
                        strBadFieldNames.Append("Citycode" & ",")
                    End If
                End If

                If dt.Columns.Contains("State") Then
                    If Not IsDBNull(dt.Rows(intCount)("State")) Then
                        CBank.State = dt.Rows(intCount)("State")
                    End If
                Else
                    If intCount = 0 Then
                        strBadFieldNames.Append("State" & ",")
                    End If
                End If

                If dt.Columns.Contains("Pincode") Then
                    If Not IsDBNull(dt.Rows(intCount)("Pincode")) Then
                        CBank.Pincode = dt.Rows(intCount)("Pincode")
                    End If
                Else
                    If intCount = 0 Then
                        strBadFieldNames.Append("Pincode" & ",")
                    End If
                End If

                If dt.Columns.Contains("Phone") Then
                    If Not IsDBNull(dt.Rows(intCount)("Phone")) Then
                        CBank.Phone = dt.Rows(intCount)("Phone")
                    End If
                Else
                    If intCount = 0 Then
                        strBadFieldNames.Append("Phone" & ",")
                    End If
                End If

                If dt.Columns.Contains("CreationDate") Then
                    If Not IsDBNull(dt.Rows(intCount)("CreationDate")) Then
                        CBank.CreationDate = dt.Rows(intCount)("CreationDate")
                    End If
                Else
                    If intCount = 0 Then
                        strBadFieldNames.Append("CreationDate" & ",")
                    End If
                End If

                If dt.Columns.Contains("ModifiedDate") Then
                    If Not IsDBNull(dt.Rows(intCount)("ModifiedDate")) Then
                        CBank.ModifiedDate = dt.Rows(intCount)("ModifiedDate")
                    End If
                Else
                    If intCount = 0 Then
                        strBadFieldNames.Append("ModifiedDate" & ",")
                    End If
                End If

                If dt.Columns.Contains("CreatedbyUser") Then
                    If Not IsDBNull(dt.Rows(intCount)("CreatedbyUser")) Then
                        CBank.CreatedbyUser = dt.Rows(intCount)("CreatedbyUser")
                    End If
                Else
                    If intCount = 0 Then
                        strBadFieldNames.Append("CreatedbyUser" & ",")
                    End If
                End If

                If dt.Columns.Contains("ModifiedbyUser") Then
                    If Not IsDBNull(dt.Rows(intCount)("ModifiedbyUser")) Then
                        CBank.ModifiedbyUser = dt.Rows(intCount)("ModifiedbyUser")
                    End If
                Else
                    If intCount = 0 Then
                        strBadFieldNames.Append("ModifiedbyUser" & ",")
                    End If
                End If

                If dt.Columns.Contains("isActive") Then
                    If Not IsDBNull(dt.Rows(intCount)("isActive")) Then
                        CBank.isActive = dt.Rows(intCount)("isActive")
                    End If
                Else
                    If intCount = 0 Then
                        strBadFieldNames.Append("isActive" & ",")
                    End If
                End If

                If dt.Columns.Contains("MobileNumber") Then
                    If Not IsDBNull(dt.Rows(intCount)("MobileNumber")) Then
                        CBank.MobileNumber = dt.Rows(intCount)("MobileNumber")
                    End If
                Else
                    If intCount = 0 Then
                        strBadFieldNames.Append("MobileNumber" & ",")
                    End If
                End If

                If dt.Columns.Contains("OldCode") Then
                    If Not IsDBNull(dt.Rows(intCount)("OldCode")) Then
                        CBank.OldCode = dt.Rows(intCount)("OldCode")
                    End If
                Else
                    If intCount = 0 Then
                        strBadFieldNames.Append("OldCode" & ",")
                    End If
                End If

                If dt.Columns.Contains("BankBranch") Then
                    If Not IsDBNull(dt.Rows(intCount)("BankBranch")) Then
                        CBank.BankBranch = dt.Rows(intCount)("BankBranch")
                    End If
                Else
                    If intCount = 0 Then
                        strBadFieldNames.Append("BankBranch" & ",")
                    End If
                End If
                ' Runs once, on the first row, after every optional column has been checked, so
                ' the full list of missing fields is known. It receives the first row's open
                ' transaction.
                If intCount = 0 Then
                    WriteErrorDescription(strBadFieldNames, table, con, trans, TransDateTime)
                End If
                ' Saves the record, whether loaded or new, inside the current row's transaction.
                CBank.Update()

                trans.Commit()
                ' Clearing trans after the commit tells the Catch block that nothing is pending,
                ' so a failure between rows does not roll back an already committed transaction.
                trans = Nothing
            Next
            Return True
        Catch ex As Exception

            ' The failure is logged with no transaction, so the log entry does not depend on the
            ' row transaction that is about to be rolled back.
            UpdateErrorDescInSyncErrorLog(con, Nothing, ErrorType.Master, table, FormatErrorMessage(ex, ErrorMsgFormat.Detailed), TransDateTime)

            ' Only the row being processed is undone. Earlier rows remain committed.
            If Not trans Is Nothing Then trans.Rollback()
            XtraMessageBox.Show(FormatErrorMessage(ex, ErrorMsgFormat.Detailed), msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Upserts one Supplier per row of dt and makes sure a SupplierTrans record exists for that
    ''' supplier and the month of Transdate. As in the bank import, each row gets its own
    ''' transaction, created here, and a failure stops the loop and returns False.
    ''' </summary>
    Private Function SupplierImport(ByVal dt As DataTable, ByVal Transdate As String, ByVal con As IDbConnection, ByVal trans As IDbTransaction, Optional ByVal TransDateTime As DateTime = Nothing) As Boolean
        Dim strBadFieldNames As New System.Text.StringBuilder

        Dim table As String = "Supplier"

        Dim oSupp As Data4Sql.Supplier
        ' Filter used to look up the supplier's monthly record, rebuilt for each row.
        Dim Wherecls As String = ""
        Dim oSuppTrans As Data4Sql.SupplierTrans
        Try
            For i As Integer = 0 To dt.Rows.Count - 1
                ' Supplier update and monthly record creation share this transaction, so both are
                ' committed together or both are rolled back.
                trans = con.BeginTransaction

                ' Suppliercode is required and is converted to String. A missing column or DBNull
                ' throws and ends the import through the outer Catch.
                Dim Suppliercode As String = dt.Rows(i)("Suppliercode")
                Try
                    ' Quotes are doubled as in the bank import. SupplierNotFoundException marks a
                    ' new code, and the new record is created with only the code set.
                    oSupp = New Supplier("SupplierCode='" & Replace(Suppliercode, "'", "''") & "'", con, trans, True)
                Catch ex As SupplierNotFoundException
                    oSupp = New Data4Sql.Supplier(con, trans)
                    oSupp.Suppliercode = Suppliercode
                End Try

                ' SupplierName has no column check, so dt must include it. A null keeps the
                ' current name.
                If Not IsDBNull(dt.Rows(i)("SupplierName")) Then oSupp.Suppliername = dt.Rows(i)("SupplierName")

                ' Optional columns follow the same pattern as the bank import. If present and
                ' non-null, the value is copied. If null, the current value is kept. If absent,
                ' the name is recorded on the first row only.
                If dt.Columns.Contains("Creationdate") Then
                    If Not IsDBNull(dt.Rows(i)("Creationdate")) Then
                        oSupp.Creationdate = dt.Rows(i)("Creationdate")
                    End If
                Else
                    If i = 0 Then
                        strBadFieldNames.Append("Creationdate" & ",")
                    End If
                End If

                If dt.Columns.Contains("Address1") Then
                    If Not IsDBNull(dt.Rows(i)("Address1")) Then
                        oSupp.Address1 = dt.Rows(i)("Address1")
                    End If
                Else
                    If i = 0 Then
                        strBadFieldNames.Append("Address1" & ",")
                    End If
                End If

                If dt.Columns.Contains("Address2") Then
                    If Not IsDBNull(dt.Rows(i)("Address2")) Then
                        oSupp.Address2 = dt.Rows(i)("Address2")
                    End If
                Else
                    If i = 0 Then
                        strBadFieldNames.Append("Address2" & ",")
                    End If
                End If

                If dt.Columns.Contains("Address3") Then
                    If Not IsDBNull(dt.Rows(i)("Address3")) Then
                        oSupp.Address3 = dt.Rows(i)("Address3")
                    End If
                Else
                    If i = 0 Then
                        strBadFieldNames.Append("Address3" & ",")
                    End If
                End If

                If dt.Columns.Contains("Citycode") Then
                    If Not IsDBNull(dt.Rows(i)("Citycode")) Then
                        ' The cell is compared as an Object with 0, so a value of 0 or "0" leaves
                        ' the city unchanged. A non-numeric text value cannot be compared and
                        ' throws, which ends the import.
                        If dt.Rows(i)("Citycode") <> 0 Then
                            oSupp.Citycode = dt.Rows(i)("Citycode")
                        End If
                    End If
                Else
                    If i = 0 Then
                        strBadFieldNames.Append("Citycode" & ",")
                    End If
                End If

                If dt.Columns.Contains("State") Then
                    If Not IsDBNull(dt.Rows(i)("State")) Then
                        ' State uses the same zero-means-unset rule as Citycode: 0 keeps the
                        ' current state and any other value replaces it.
                        If dt.Rows(i)("State") <> 0 Then
                            oSupp.State = dt.Rows(i)("State")
                        End If
                    End If
                Else
                    If i = 0 Then
                        strBadFieldNames.Append("State" & ",")
                    End If
                End If

                If dt.Columns.Contains("Pincode") Then
                    If Not IsDBNull(dt.Rows(i)("Pincode")) Then
                        oSupp.Pincode = dt.Rows(i)("Pincode")
                    End If
                Else
                    If i = 0 Then
                        strBadFieldNames.Append("Pincode" & ",")
                    End If
                End If

                If dt.Columns.Contains("Phone") Then
                    If Not IsDBNull(dt.Rows(i)("Phone")) Then
                        oSupp.Phone = dt.Rows(i)("Phone")
                    End If
                Else
                    If i = 0 Then
                        strBadFieldNames.Append("Phone" & ",")
                    End If
                End If

                If dt.Columns.Contains("Creditdays") Then
                    If Not IsDBNull(dt.Rows(i)("Creditdays")) Then
                        oSupp.Creditdays = dt.Rows(i)("Creditdays")
                    End If
                Else
                    If i = 0 Then
                        strBadFieldNames.Append("Creditdays" & ",")
                    End If
                End If

                If dt.Columns.Contains("Suppliertype") Then
                    If Not IsDBNull(dt.Rows(i)("Suppliertype")) Then
                        oSupp.Suppliertype = dt.Rows(i)("Suppliertype")
                    End If
                Else
                    If i = 0 Then
                        strBadFieldNames.Append("Suppliertype" & ",")
                    End If
                End If

                If dt.Columns.Contains("Paymentmode") Then
                    If Not IsDBNull(dt.Rows(i)("Paymentmode")) Then
                        oSupp.Paymentmode = dt.Rows(i)("Paymentmode")
                    End If
                Else
                    If i = 0 Then
                        strBadFieldNames.Append("Paymentmode" & ",")
                    End If
                End If

                If dt.Columns.Contains("Cstnumber") Then
                    If Not IsDBNull(dt.Rows(i)("Cstnumber")) Then
                        oSupp.Cstnumber = dt.Rows(i)("Cstnumber")
                    End If
                Else
                    If i = 0 Then
                        strBadFieldNames.Append("Cstnumber" & ",")
                    End If
                End If

                If dt.Columns.Contains("Dlnumber") Then
                    If Not IsDBNull(dt.Rows(i)("Dlnumber")) Then
                        oSupp.Dlnumber = dt.Rows(i)("Dlnumber")
                    End If
                Else
                    If i = 0 Then
                        strBadFieldNames.Append("Dlnumber" & ",")
                    End If
                End If

                If dt.Columns.Contains("TinNumber") Then
                    If Not IsDBNull(dt.Rows(i)("TinNumber")) Then
                        oSupp.Tinnumber = dt.Rows(i)("TinNumber")
                    End If
                Else
                    If i = 0 Then
                        strBadFieldNames.Append("TinNumber" & ",")
                    End If
                End If

                If dt.Columns.Contains("CreatedbyUser") Then
                    If Not IsDBNull(dt.Rows(i)("CreatedbyUser")) Then
                        oSupp.CreatedbyUser = dt.Rows(i)("CreatedbyUser")
                    End If
                Else
                    If i = 0 Then
                        strBadFieldNames.Append("CreatedbyUser" & ",")
                    End If
                End If

                If dt.Columns.Contains("ModifiedbyUser") Then
                    If Not IsDBNull(dt.Rows(i)("ModifiedbyUser")) Then
                        oSupp.ModifiedbyUser = dt.Rows(i)("ModifiedbyUser")
                    End If
                Else
                    If i = 0 Then
                        strBadFieldNames.Append("ModifiedbyUser" & ",")
                    End If
                End If

                If dt.Columns.Contains("ModifiedDate") Then
                    If Not IsDBNull(dt.Rows(i)("ModifiedDate")) Then
                        oSupp.ModifiedDate = dt.Rows(i)("ModifiedDate")
                    End If
                Else
                    If i = 0 Then
                        strBadFieldNames.Append("ModifiedDate" & ",")
                    End If
                End If

                If dt.Columns.Contains("isactive") Then
                    If Not IsDBNull(dt.Rows(i)("isactive")) Then
                        oSupp.isActive = dt.Rows(i)("isactive")
                    End If
                Else
                    If i = 0 Then
                        strBadFieldNames.Append("isactive" & ",")
                    End If
                End If

                ' This block runs after the first Citycode block, and its nonzero value wins;
                ' zero keeps the current city. Val reads only leading digits, so "12A" gives 12.
                If dt.Columns.Contains("Citycode") Then
                    If Not IsDBNull(dt.Rows(i)("Citycode")) AndAlso Val(dt.Rows(i)("Citycode")) <> 0 Then
                        oSupp.Citycode = Val(dt.Rows(i)("Citycode"))
                    End If
                Else
                    ' The first Citycode block has already appended "Citycode," when the column is
                    ' missing. This check keeps it from appearing twice in the list.
                    If i = 0 AndAlso Not strBadFieldNames.ToString().Contains("Citycode,") Then
                        strBadFieldNames.Append("Citycode" & ",")
                    End If
                End If

                If dt.Columns.Contains("Mobilenumber") Then
                    If Not IsDBNull(dt.Rows(i)("Mobilenumber")) Then
                        oSupp.Mobilenumber = dt.Rows(i)("Mobilenumber")
                    End If
                Else
                    If i = 0 Then
                        strBadFieldNames.Append("Mobilenumber" & ",")
                    End If
                End If


                If dt.Columns.Contains("email") Then
                    If Not IsDBNull(dt.Rows(i)("email")) Then
                        oSupp.Email = dt.Rows(i)("email")
                    End If
                Else
                    If i = 0 Then
                        strBadFieldNames.Append("email" & ",")
                    End If
                End If
                ' The missing-field report for the first row is written in that row's transaction
                ' before the supplier is saved.
                If i = 0 Then
                    WriteErrorDescription(strBadFieldNames, table, con, trans, TransDateTime)
                End If
                ' The supplier is saved before its monthly record is looked up, so a new supplier
                ' exists in the transaction by the time its SupplierTrans is created.
                oSupp.Update()

                Try
                    ' The monthly record is keyed by supplier code and the month of Transdate,
                    ' formatted with the day fixed at 01. CDate parses Transdate with the current
                    ' culture's rules. A value it cannot read throws, which rolls back this row's
                    ' supplier update as well.
                    Wherecls = "SupplierCode = '" & Replace(Suppliercode, "'", "''") & "' And MonthOfStatistics = '" & Format(CDate(Transdate), "MM/01/yy") & "'"
                    ' An existing monthly record is only loaded to confirm it is there. No fields
                    ' are changed on it.
                    oSuppTrans = New SupplierTrans(Wherecls, con, trans, False)
                Catch ex As SupplierTransNotFoundException
                    ' When no record exists for that month, a new one is created with just the
                    ' supplier code and month and saved at once. Its other fields keep their
                    ' defaults.
                    oSuppTrans = New SupplierTrans(con, trans)
                    oSuppTrans.Suppliercode = Suppliercode
                    oSuppTrans.MonthOfStatistics = Format(CDate(Transdate), "01/MM/yy")
                    oSuppTrans.Update()
                End Try

                ' Commits the supplier and any new monthly record as one unit. Clearing trans
                ' afterwards keeps the Catch block from rolling back an already committed
                ' transaction.
                trans.Commit()
                trans = Nothing
            Next
            Return True
        Catch ex As Exception
            ' Logs the failure without a transaction and then rolls back only the current row.
            ' Suppliers from earlier rows stay committed, so a rerun will find and update them
            ' instead of creating them again.
            UpdateErrorDescInSyncErrorLog(con, Nothing, ErrorType.Master, table, FormatErrorMessage(ex, ErrorMsgFormat.Detailed), TransDateTime)

            If Not trans Is Nothing Then trans.Rollback()
            XtraMessageBox.Show(FormatErrorMessage(ex, ErrorMsgFormat.Detailed), msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        End Try
    End Function


#End Region
End Class
