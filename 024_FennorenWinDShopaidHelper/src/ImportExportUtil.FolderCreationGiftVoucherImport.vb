' Prepares the master import folder and loads gift voucher type and denomination rows from
' DataTables into the database. FolderCreation reads the configured master import path and checks
' that its drive is one of the machine's logical drives. It then makes sure an Import subfolder
' exists and hands over to CreateFolder. Both import functions follow one pattern: each row gets
' its own transaction, and an existing record is looked up by its numeric code and updated, or
' built new when the lookup throws a not-found exception. Missing columns are collected while the
' first row is read and reported once through WriteErrorDescription. Any other failure is written
' to the sync error log, rolls back only the open row's transaction and makes the function return
' False.
Imports System.Text
Imports System.IO
Imports Fennoren.DShopaid
Imports Fennoren.DShopaid.Data4Sql
Imports DevExpress.XtraEditors

Partial Public Class ImportExportUtil
#Region "Variables"
#End Region
#Region "Initial Folder Creation"
    ''' <summary>
    ''' No result value is ever assigned, so callers get Nothing on every path. Each outcome,
    ''' including any exception, is shown to the user in a message box instead of being raised to
    ''' the caller.
    ''' </summary>
    Public Function FolderCreation(ByVal con As IDbConnection, ByVal TransDate As DateTime)
        Dim DriveExist As Boolean
        Dim SplittedValues() As String
        Dim Drive As String = ""
        Dim tempPath As String
        Try
            ' DestPath is not declared in this method, so the normalised path stays available to
            ' the rest of the class after the call. An empty option stops everything before the
            ' drive check runs.
            DestPath = Util.GetOptionParameter(3, "MasterImportPath", True, False, Nothing, Nothing, Nothing)
            If DestPath = "" Then
                XtraMessageBox.Show("Path Is Empty-Verify Server Setup", msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Function
            End If
            ' A trailing backslash is forced for two reasons: the Import folder name can then be
            ' appended directly, and the split below yields the drive as its first piece. Example:
            ' D:\Sync becomes D:\Sync\.
            If Right(DestPath, 1) <> "\" Then DestPath = DestPath & "\"
            Drive = DestPath
            ' The drive is whatever comes before the first backslash, plus a backslash, to match
            ' the format of GetLogicalDrives entries. Example: D:\Sync\ splits into D:, Sync and
            ' an empty string, which gives D:\. A UNC path such as \\server\share\ gives an empty
            ' first piece, so Drive is a lone backslash and the check below reports an invalid
            ' drive.
            SplittedValues = Drive.Split("\"c)
            Drive = SplittedValues(0) & "\"
            Dim varDriveNames() As String = System.Environment.GetLogicalDrives
            Dim intDriveCount As Integer
            ' Case-insensitive linear search. DriveExist is reset to False on each mismatch, and
            ' the loop exits on the first match, so afterwards it shows only whether some drive
            ' matched. With no drives listed the loop body never runs and DriveExist keeps its
            ' default False.
            For intDriveCount = 0 To (varDriveNames.Length) - 1
                tempPath = varDriveNames(intDriveCount)
                If UCase(tempPath) = UCase(Drive) Then
                    DriveExist = True
                    Exit For
                Else
                    DriveExist = False
                End If
            Next
            If Not DriveExist Then
                XtraMessageBox.Show("Invalid Drive Name" & vbCrLf & DestPath, msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Function
            End If
            ' di is held outside this method. CreateFolder is called on both branches, so it
            ' always runs once the Import folder exists, whether the folder was found or just
            ' created.
            di = New DirectoryInfo(DestPath & "Import")
            If di.Exists Then
                CreateFolder()
            Else
                di.Create()
                CreateFolder()
            End If
        Catch ex As Exception
            ' Errors are formatted in detailed form and shown to the user. The import functions
            ' below write theirs to the sync error log instead.
            XtraMessageBox.Show(Util.FormatErrorMessage(ex, ErrorMsgFormat.Detailed), msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Function
#End Region
#Region "Gift Voucher- Master Import"
    ''' <summary>
    ''' Imports gift voucher type rows. Returns True when every row was committed, or False after
    ''' the first failing row; rows committed before that failure stay saved. Any transaction passed
    ''' in is replaced at the start of each row. An empty table returns True without opening a
    ''' transaction or reporting columns.
    ''' </summary>
    Private Function GiftVoucherTypeMasterImport(ByVal dt As DataTable, ByVal Transdate As String, ByVal con As IDbConnection, ByVal trans As IDbTransaction, Optional ByVal TransDateTime As DateTime = Nothing) As Boolean
        Dim type As GiftVoucherType
        Dim ErrText As New StringBuilder
        Dim TableName As String = "GiftVoucherTypeMaster"
        Try
            For j As Integer = 0 To dt.Rows.Count - 1
                ' One transaction per row, so a failure rolls back only the current row.
                trans = con.BeginTransaction
                Try
                    ' The lookup key goes through Val, so the cell is read as a number before it
                    ' is placed in the filter text; "12" and " 12 " both give 12. The cell is read
                    ' before the column check below, so a table without GVTypecode raises an
                    ' exception that only the outer handler catches, which ends the import. A
                    ' GiftVoucherTypeNotFoundException from this constructor sends the row to the
                    ' insert branch.
                    type = New GiftVoucherType("GVTypecode=" & Val(dt.Rows(j)("GVTypecode")), con, trans, True)
                    ' Each column is copied only when it exists and the cell is not DBNull, so a
                    ' null cell leaves the loaded value unchanged rather than clearing it. A
                    ' missing column is noted only while j is 0, which gives one list per import.
                    ' Assigning the Object cell relies on late-bound conversion; a value that
                    ' cannot convert raises an exception that goes to the outer Catch.
                    If dt.Columns.Contains("GVTypecode") Then
                        If Not IsDBNull(dt.Rows(j)("GVTypecode")) Then
                            type.GVTypeCode = dt.Rows(j)("GVTypecode")
                        End If
                    Else
                        If j = 0 Then
                            ErrText.Append("GVTypecode,")
                        End If

                    End If
                    If dt.Columns.Contains("GVTypeName") Then
                        If Not IsDBNull(dt.Rows(j)("GVTypeName")) Then
                            type.GVTypeName = dt.Rows(j)("GVTypeName")
                        End If
                    Else
                        If j = 0 Then
                            ErrText.Append("GVTypeName,")
                        End If

                    End If
                    If dt.Columns.Contains("CreationDate") Then
                        If Not IsDBNull(dt.Rows(j)("CreationDate")) Then
                            type.CreationDate = dt.Rows(j)("CreationDate")
                        End If
                    Else
                        If j = 0 Then
                            ErrText.Append("CreationDate,")
                        End If

                    End If
                    If dt.Columns.Contains("CreatedbyUser") Then
                        If Not IsDBNull(dt.Rows(j)("CreatedbyUser")) Then
                            type.CreatedbyUser = dt.Rows(j)("CreatedbyUser")
                        End If
                    Else
                        If j = 0 Then
                            ErrText.Append("CreatedbyUser,")
                        End If

                    End If
                    If dt.Columns.Contains("ModifiedDate") Then
                        If Not IsDBNull(dt.Rows(j)("ModifiedDate")) Then
                            type.ModifiedDate = dt.Rows(j)("ModifiedDate")
                        End If
                    Else
                        If j = 0 Then
                            ErrText.Append("ModifiedDate,")
                        End If

                    End If
                    If dt.Columns.Contains("ModifiedbyUser") Then
                        If Not IsDBNull(dt.Rows(j)("ModifiedbyUser")) Then
                            type.ModifiedbyUser = dt.Rows(j)("ModifiedbyUser")
                        End If
                    Else
                        If j = 0 Then
                            ErrText.Append("ModifiedbyUser,")
                        End If

                    End If
                    If dt.Columns.Contains("Masterid") Then
                        If Not IsDBNull(dt.Rows(j)("Masterid")) Then
                            type.MasterId = dt.Rows(j)("Masterid")
                        End If
                    Else
                        If j = 0 Then
                            ErrText.Append("Masterid,")
                        End If

                    End If
                    If dt.Columns.Contains("isactive") Then
                        If Not IsDBNull(dt.Rows(j)("isactive")) Then
                            type.isActive = dt.Rows(j)("isactive")
                        End If
                    Else
                        If j = 0 Then
                            ErrText.Append("isactive,")
                        End If

                    End If
                    ' Missing columns are reported once, on the first row, and the row's open
                    ' transaction is passed along. Example: a table lacking ModifiedDate and
                    ' isactive sends "ModifiedDate,isactive," with TableName
                    ' GiftVoucherTypeMaster.
                    If j = 0 Then
                        WriteErrorDescription(ErrText, TableName, con, trans, TransDateTime)
                    End If
                    ' Saves the loaded record with this row's values applied, inside the row's
                    ' transaction.
                    type.Update()
                Catch de As GiftVoucherTypeNotFoundException
                    ' No record matched the code. A fresh object on the same connection and
                    ' transaction is filled from the same columns under the same rules, so a null
                    ' cell leaves that property as the new object was constructed.
                    type = New GiftVoucherType(con, trans)
                    If dt.Columns.Contains("GVTypecode") Then
                        If Not IsDBNull(dt.Rows(j)("GVTypecode")) Then
                            type.GVTypeCode = dt.Rows(j)("GVTypecode")
                        End If
                    Else
                        If j = 0 Then
                            ErrText.Append("GVTypecode,")
                        End If

                    End If
                    If dt.Columns.Contains("GVTypeName") Then
                        If Not IsDBNull(dt.Rows(j)("GVTypeName")) Then
                            type.GVTypeName = dt.Rows(j)("GVTypeName")
                        End If
                    Else
                        If j = 0 Then
                            ErrText.Append("GVTypeName,")
                        End If

                    End If
                    If dt.Columns.Contains("CreationDate") Then
                        If Not IsDBNull(dt.Rows(j)("CreationDate")) Then
                            type.CreationDate = dt.Rows(j)("CreationDate")
                        End If
                    Else
                        If j = 0 Then
                            ErrText.Append("CreationDate,")
                        End If

                    End If
                    If dt.Columns.Contains("CreatedbyUser") Then
                        If Not IsDBNull(dt.Rows(j)("CreatedbyUser")) Then
                            type.CreatedbyUser = dt.Rows(j)("CreatedbyUser")
                        End If
                    Else
                        If j = 0 Then
                            ErrText.Append("CreatedbyUser,")
                        End If

                    End If
                    If dt.Columns.Contains("ModifiedDate") Then
                        If Not IsDBNull(dt.Rows(j)("ModifiedDate")) Then
                            type.ModifiedDate = dt.Rows(j)("ModifiedDate")
                        End If
                    Else
                        If j = 0 Then
                            ErrText.Append("ModifiedDate,")
                        End If

                    End If
                    If dt.Columns.Contains("ModifiedbyUser") Then
                        If Not IsDBNull(dt.Rows(j)("ModifiedbyUser")) Then
                            type.ModifiedbyUser = dt.Rows(j)("ModifiedbyUser")
                        End If
                    Else
                        If j = 0 Then
                            ErrText.Append("ModifiedbyUser,")
                        End If

                    End If
                    If dt.Columns.Contains("Masterid") Then
                        If Not IsDBNull(dt.Rows(j)("Masterid")) Then
                            type.MasterId = dt.Rows(j)("Masterid")
                        End If
                    Else
                        If j = 0 Then
                            ErrText.Append("Masterid,")
                        End If

                    End If
                    If dt.Columns.Contains("isactive") Then
                        If Not IsDBNull(dt.Rows(j)("isactive")) Then
                            type.isActive = dt.Rows(j)("isactive")
                        End If
                    Else
                        If j = 0 Then
                            ErrText.Append("isactive,")
                        End If

                    End If
                    ' On the first row this runs only when that row was new. The lookup threw
                    ' before any column was checked, so the missing-column list is built only here
                    ' and is not doubled.
                    If j = 0 Then
                        WriteErrorDescription(ErrText, TableName, con, trans, TransDateTime)
                    End If
                    ' An exception raised here is outside the inner Try's handler, so it goes to
                    ' the outer Catch, which rolls back this row.
                    type.Update()
                End Try
                ' Clearing trans after the commit keeps the outer handler from rolling back a
                ' transaction that has already finished. The handler can then roll back only the
                ' transaction opened for the failing row.
                trans.Commit()
                trans = Nothing
            Next
            Return True
        Catch ex As Exception
            ' The error is logged without a transaction argument, before the rollback. The loop
            ' does not continue past the failing row.
            UpdateErrorDescInSyncErrorLog(con, Nothing, ErrorType.Master, TableName, Util.FormatErrorMessage(ex, ErrorMsgFormat.Detailed), TransDateTime)
            If Not trans Is Nothing Then trans.Rollback()
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Same row-by-row pattern as the gift voucher type import, keyed by GVDenominationCode, and it
    ''' also copies GVTypecode, GVValue and ReferenceProductCode. Returns True once all rows are
    ''' committed. Returns False at the first failure, and rows committed before it stay saved.
    ''' </summary>
    Private Function GiftVoucherDenominationMasterImport(ByVal dt As DataTable, ByVal Transdate As String, ByVal con As IDbConnection, ByVal trans As IDbTransaction, Optional ByVal TransDateTime As DateTime = Nothing) As Boolean
        Dim type As GiftVoucherDenomination
        Dim ErrText As New StringBuilder
        Dim TableName As String = "GiftVoucherDenominationMaster"
        Try
            For j As Integer = 0 To dt.Rows.Count - 1
                ' A new transaction per row replaces whatever trans held, as in the type import.
                trans = con.BeginTransaction
                Try
                    ' Val turns the code cell into a number for the filter text. A table without a
                    ' GVDenominationCode column fails on this line and ends the import through the
                    ' outer Catch. A GiftVoucherDenominationNotFoundException instead sends the
                    ' row to the insert branch.
                    type = New GiftVoucherDenomination("GVDenominationCode=" & Val(dt.Rows(j)("GVDenominationCode")), con, trans, True)
                    If dt.Columns.Contains("GVDenominationCode") Then
                        If Not IsDBNull(dt.Rows(j)("GVDenominationCode")) Then
                            type.GVDenominationCode = dt.Rows(j)("GVDenominationCode")
                        End If
                    Else
                        If j = 0 Then
                            ErrText.Append("GVDenominationCode,")
                        End If

                    End If
                    If dt.Columns.Contains("GVDenominationname") Then
                        If Not IsDBNull(dt.Rows(j)("GVDenominationname")) Then
                            type.GVDenominationName = dt.Rows(j)("GVDenominationname")
                        End If
                    Else
                        If j = 0 Then
                            ErrText.Append("GVDenominationname,")
                        End If

                    End If
                    If dt.Columns.Contains("GVTypecode") Then
                        If Not IsDBNull(dt.Rows(j)("GVTypecode")) Then
                            type.GVTypeCode = dt.Rows(j)("GVTypecode")
                        End If
                    Else
                        If j = 0 Then
                            ErrText.Append("GVTypecode,")
                        End If

                    End If
                    ' GVValue is assigned from the Object cell by late-bound conversion. Text that
                    ' does not convert to the property's type ends the import through the outer
                    ' Catch, and the row is rolled back.
                    If dt.Columns.Contains("GVValue") Then
                        If Not IsDBNull(dt.Rows(j)("GVValue")) Then
                            type.GVValue = dt.Rows(j)("GVValue")
                        End If
                    Else
                        If j = 0 Then
                            ErrText.Append("GVValue,")
                        End If

                    End If
                    If dt.Columns.Contains("ReferenceProductCode") Then
                        If Not IsDBNull(dt.Rows(j)("ReferenceProductCode")) Then
                            type.ReferenceProductCode = dt.Rows(j)("ReferenceProductCode")
                        End If
                    Else
                        If j = 0 Then
                            ErrText.Append("ReferenceProductCode,")
                        End If

                    End If
                    If dt.Columns.Contains("CreationDate") Then
                        If Not IsDBNull(dt.Rows(j)("CreationDate")) Then
                            type.CreationDate = dt.Rows(j)("CreationDate")
                        End If
                    Else
                        If j = 0 Then
                            ErrText.Append("CreationDate,")
                        End If

                    End If
                    If dt.Columns.Contains("CreatedbyUser") Then
                        If Not IsDBNull(dt.Rows(j)("CreatedbyUser")) Then
                            type.CreatedbyUser = dt.Rows(j)("CreatedbyUser")
                        End If
                    Else
                        If j = 0 Then
                            ErrText.Append("CreatedbyUser,")
                        End If

                    End If
                    If dt.Columns.Contains("ModifiedDate") Then
                        If Not IsDBNull(dt.Rows(j)("ModifiedDate")) Then
                            type.ModifiedDate = dt.Rows(j)("ModifiedDate")
                        End If
                    Else
                        If j = 0 Then
                            ErrText.Append("ModifiedDate,")
                        End If

                    End If
                    If dt.Columns.Contains("ModifiedbyUser") Then
                        If Not IsDBNull(dt.Rows(j)("ModifiedbyUser")) Then
                            type.ModifiedbyUser = dt.Rows(j)("ModifiedbyUser")
                        End If
                    Else
                        If j = 0 Then
                            ErrText.Append("ModifiedbyUser,")
                        End If

                    End If
                    If dt.Columns.Contains("Masterid") Then
                        If Not IsDBNull(dt.Rows(j)("Masterid")) Then
                            type.MasterId = dt.Rows(j)("Masterid")
                        End If
                    Else
                        If j = 0 Then
                            ErrText.Append("Masterid,")
                        End If

                    End If
                    If dt.Columns.Contains("isactive") Then
                        If Not IsDBNull(dt.Rows(j)("isactive")) Then
                            type.isActive = dt.Rows(j)("isactive")
                        End If
                    Else
                        If j = 0 Then
                            ErrText.Append("isactive,")
                        End If

                    End If
                    ' Sent once, on the first row. Example: a table without ReferenceProductCode
                    ' and Masterid sends "ReferenceProductCode,Masterid," with TableName
                    ' GiftVoucherDenominationMaster.
                    If j = 0 Then
                        WriteErrorDescription(ErrText, TableName, con, trans, TransDateTime)
                    End If
                    ' Saves the existing denomination with this row's values, inside the row's
                    ' transaction.
                    type.Update()
                Catch de As GiftVoucherDenominationNotFoundException
                    ' No denomination matched the code. A new object on the same connection and
                    ' transaction is filled under the same present-and-not-null rules, so a null
                    ' cell leaves that property as constructed.
                    type = New GiftVoucherDenomination(con, trans)
                    If dt.Columns.Contains("GVDenominationCode") Then
                        If Not IsDBNull(dt.Rows(j)("GVDenominationCode")) Then
                            type.GVDenominationCode = dt.Rows(j)("GVDenominationCode")
                        End If
                    Else
                        If j = 0 Then
                            ErrText.Append("GVDenominationCode,")
                        End If

                    End If
                    If dt.Columns.Contains("GVDenominationname") Then
                        If Not IsDBNull(dt.Rows(j)("GVDenominationname")) Then
                            type.GVDenominationName = dt.Rows(j)("GVDenominationname")
                        End If
                    Else
                        If j = 0 Then
                            ErrText.Append("GVDenominationname,")
                        End If

                    End If
                    If dt.Columns.Contains("GVTypecode") Then
                        If Not IsDBNull(dt.Rows(j)("GVTypecode")) Then
                            type.GVTypeCode = dt.Rows(j)("GVTypecode")
                        End If
                    Else
                        If j = 0 Then
                            ErrText.Append("GVTypecode,")
                        End If

                    End If
                    If dt.Columns.Contains("GVValue") Then
                        If Not IsDBNull(dt.Rows(j)("GVValue")) Then
                            type.GVValue = dt.Rows(j)("GVValue")
                        End If
                    Else
                        If j = 0 Then
                            ErrText.Append("GVValue,")
                        End If

                    End If
                    If dt.Columns.Contains("ReferenceProductCode") Then
                        If Not IsDBNull(dt.Rows(j)("ReferenceProductCode")) Then
                            type.ReferenceProductCode = dt.Rows(j)("ReferenceProductCode")
                        End If
                    Else
                        If j = 0 Then
                            ErrText.Append("ReferenceProductCode,")
                        End If

                    End If
                    If dt.Columns.Contains("CreationDate") Then
                        If Not IsDBNull(dt.Rows(j)("CreationDate")) Then
                            type.CreationDate = dt.Rows(j)("CreationDate")
                        End If
                    Else
                        If j = 0 Then
                            ErrText.Append("CreationDate,")
                        End If

                    End If
                    If dt.Columns.Contains("CreatedbyUser") Then
                        If Not IsDBNull(dt.Rows(j)("CreatedbyUser")) Then
                            type.CreatedbyUser = dt.Rows(j)("CreatedbyUser")
                        End If
                    Else
                        If j = 0 Then
                            ErrText.Append("CreatedbyUser,")
                        End If

                    End If
                    If dt.Columns.Contains("ModifiedDate") Then
                        If Not IsDBNull(dt.Rows(j)("ModifiedDate")) Then
                            type.ModifiedDate = dt.Rows(j)("ModifiedDate")
                        End If
                    Else
                        If j = 0 Then
                            ErrText.Append("ModifiedDate,")
                        End If

                    End If
                    If dt.Columns.Contains("ModifiedbyUser") Then
                        If Not IsDBNull(dt.Rows(j)("ModifiedbyUser")) Then
                            type.ModifiedbyUser = dt.Rows(j)("ModifiedbyUser")
                        End If
                    Else
                        If j = 0 Then
                            ErrText.Append("ModifiedbyUser,")
                        End If

                    End If
                    If dt.Columns.Contains("Masterid") Then
                        If Not IsDBNull(dt.Rows(j)("Masterid")) Then
                            type.MasterId = dt.Rows(j)("Masterid")
                        End If
                    Else
                        If j = 0 Then
                            ErrText.Append("Masterid,")
                        End If

                    End If
                    If dt.Columns.Contains("isactive") Then
                        If Not IsDBNull(dt.Rows(j)("isactive")) Then
                            type.isActive = dt.Rows(j)("isactive")
                        End If
                    Else
                        If j = 0 Then
                            ErrText.Append("isactive,")
                        End If

                    End If
                    ' On the first row this runs only when that row was new. The lookup had thrown
                    ' before any column check, so the list is built once.
                    If j = 0 Then
                        WriteErrorDescription(ErrText, TableName, con, trans, TransDateTime)
                    End If
                    ' A failure here propagates past the inner Try to the outer Catch, which logs
                    ' it and rolls back the current row.
                    type.Update()
                End Try
                ' The row's work is committed before the next row begins. Setting trans to Nothing
                ' keeps the outer handler from rolling back a transaction that has already
                ' finished.
                trans.Commit()
                trans = Nothing
            Next
            Return True
        Catch ex As Exception
            ' Logged under ErrorType.Master with the detailed message before the rollback.
            ' Remaining rows are not processed.
            UpdateErrorDescInSyncErrorLog(con, Nothing, ErrorType.Master, TableName, Util.FormatErrorMessage(ex, ErrorMsgFormat.Detailed), TransDateTime)
            If Not trans Is Nothing Then trans.Rollback()
            Return False
        End Try
    End Function
#End Region
End Class
