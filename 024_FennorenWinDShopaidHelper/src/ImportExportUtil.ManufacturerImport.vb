' Imports manufacturer master rows from a DataTable, upserting each row both as a Manufacturer and
' as a Division that shares the manufacturer's code. Each row runs in its own transaction. The
' manufacturer is loaded by code and updated, or created when the lookup throws
' ManufacturerNotFoundException. The division then follows the same found-or-create path, and a
' newly created division also gets a DivisionTrans record for the month of Transdate. Optional
' columns are copied only when present and non-null, and the names of absent optional columns are
' gathered on the first row and passed to WriteErrorDescription once per entity. Any other failure
' is logged to the sync error log, the row in progress is rolled back, a message is shown and
' False is returned, leaving earlier rows committed.
Imports System.Data
Imports System.Data.SqlClient
Imports System.Text
Imports System.Windows.Forms
Imports DevExpress.XtraEditors
Imports Fennoren.DShopaid
Imports Fennoren.DShopaid.Data4Sql
Imports System.Data.Odbc
Imports Fennoren.Win.DShopaid.Maintainence
Partial Public Class ImportExportUtil

    ''' <summary>
    ''' Returns True only when every row was written and committed. The trans argument is
    ''' overwritten by a new transaction for each row before it is used, so a caller's open
    ''' transaction is not the one the rows are written in. When TransDateTime is omitted it is
    ''' Nothing, which for a Date means Date.MinValue, and that value is what reaches the logging
    ''' calls.
    ''' </summary>
    Private Function ManufacturerImport(ByVal dt As DataTable, ByVal Transdate As String, ByVal con As IDbConnection, ByVal trans As IDbTransaction, Optional ByVal TransDateTime As Date = Nothing) As Boolean
        Dim div As Division
        Dim sql As String
        Dim divTrans As DivisionTrans
        Dim index As Integer
        Dim mfr As Manufacturer
        Dim sb As New StringBuilder
        ' Source labels passed to WriteErrorDescription and the sync error log. The outer handler
        ' always logs under the manufacturer label, even when the failure came from the division
        ' step.
        Dim ErrorSource As String = "Manufacture"
        Dim sourceDiv As String = "Division"

        Try
            ' An empty table skips the loop entirely and returns True without opening any
            ' transaction.
            For index = 0 To dt.Rows.Count - 1
                ' One transaction per row: a failure on row N rolls back only row N, while rows 0
                ' to N-1 have already been committed.
                trans = con.BeginTransaction()
                Try
                    ' Looks up the existing manufacturer with a literal filter string. Doubling
                    ' single quotes keeps a code such as O'Neil inside the quoted literal as
                    ' 'O''Neil', and concatenating with "" turns a DBNull code into an empty
                    ' string. A missing record surfaces as ManufacturerNotFoundException, which
                    ' selects the create branch below.
                    mfr = New Manufacturer("Manufacturercode='" & Replace(dt.Rows(index).Item("Manufacturercode") & "", "'", "''") & "'", con, trans, True)
                    ' ManufacturerName is read without a Contains check, so a table lacking that
                    ' column throws here and ends the whole import through the outer handler.
                    If Not IsDBNull(dt.Rows(index).Item("ManufacturerName")) Then
                        mfr.Manufacturername = dt.Rows(index).Item("ManufacturerName")
                    End If
                    ' Each optional column follows the same pattern: copy the value when the
                    ' column exists and the cell is not DBNull, otherwise keep the property as
                    ' loaded. An absent column's name is appended only on row 0, because the
                    ' column set is the same for every row.
                    If dt.Columns.Contains("MFRShortName") Then
                        If Not IsDBNull(dt.Rows(index).Item("MFRShortName")) Then
                            mfr.Abbreviation = dt.Rows(index).Item("MFRShortName")
                        End If
                    Else
                        ' Names are appended with a trailing comma, so a table missing only state
                        ' and email yields "state,email," in sb.
                        If index = 0 Then
                            sb.Append("MFRShortName,")
                        End If
                    End If
                    If dt.Columns.Contains("HoAddress1") Then
                        If Not IsDBNull(dt.Rows(index).Item("HoAddress1")) Then
                            mfr.Address1 = dt.Rows(index).Item("HoAddress1")
                        End If
                    Else
                        If index = 0 Then
                            sb.Append("HoAddress1,")
                        End If
                    End If

                    If dt.Columns.Contains("hoAddress2") Then
                        If Not IsDBNull(dt.Rows(index).Item("hoAddress2")) Then
                            mfr.Address2 = dt.Rows(index).Item("hoAddress2")
                        End If
                    Else
                        If index = 0 Then
                            sb.Append("hoAddress2,")
                        End If
                    End If

                    If dt.Columns.Contains("hoaddress3") Then
                        If Not IsDBNull(dt.Rows(index).Item("hoaddress3")) Then
                            mfr.Address3 = dt.Rows(index).Item("hoaddress3")
                        End If
                    Else
                        If index = 0 Then
                            sb.Append("hoaddress3,")
                        End If
                    End If

                    ' Contains checks "hopincode" while the cell is read as "hoPincode". Both
                    ' resolve to the same column because DataTable column-name lookup falls back
                    ' to case-insensitive matching when the name is unambiguous.
                    If dt.Columns.Contains("hopincode") Then
                        If Not IsDBNull(dt.Rows(index).Item("hoPincode")) Then
                            mfr.Pincode = dt.Rows(index).Item("hopincode")
                        End If
                    Else
                        If index = 0 Then
                            sb.Append("hopincode,")
                        End If
                    End If

                    If dt.Columns.Contains("Isactive") Then
                        If Not IsDBNull(dt.Rows(index).Item("IsActive")) Then
                            mfr.isActive = dt.Rows(index).Item("Isactive")
                        End If
                    Else
                        If index = 0 Then
                            sb.Append("Isactive,")
                        End If
                    End If

                    If dt.Columns.Contains("CreatedDate") Then
                        If Not IsDBNull(dt.Rows(index).Item("CreatedDate")) Then
                            mfr.CreationDate = dt.Rows(index).Item("CreatedDate")
                        End If
                    Else
                        If index = 0 Then
                            sb.Append("CreatedDate,")
                        End If
                    End If

                    If dt.Columns.Contains("CityCode") Then
                        If Not IsDBNull(dt.Rows(index).Item("CityCode")) Then
                            ' Val parses only the leading numeric part of the text, so "12A"
                            ' becomes 12 and "ABC" becomes 0 instead of raising an error.
                            mfr.Citycode = Val(dt.Rows(index).Item("CityCode"))
                        End If
                    Else
                        If index = 0 Then
                            sb.Append("CityCode,")
                        End If
                    End If

                    If dt.Columns.Contains("state") Then
                        If Not IsDBNull(dt.Rows(index).Item("state")) Then
                            mfr.State = dt.Rows(index).Item("state")
                        End If
                    Else
                        If index = 0 Then
                            sb.Append("state,")
                        End If
                    End If

                    If dt.Columns.Contains("Contactperson1") Then
                        If Not IsDBNull(dt.Rows(index).Item("Contactperson1")) Then
                            mfr.Contactperson1 = dt.Rows(index).Item("Contactperson1")
                        End If
                    Else
                        If index = 0 Then
                            sb.Append("Contactperson1,")
                        End If
                    End If

                    If dt.Columns.Contains("Contactperson2") Then
                        If Not IsDBNull(dt.Rows(index).Item("Contactperson2")) Then
                            mfr.Contactperson2 = dt.Rows(index).Item("Contactperson2")
                        End If
                    Else
                        If index = 0 Then
                            sb.Append("Contactperson2,")
                        End If
                    End If

                    If dt.Columns.Contains("email") Then
                        If Not IsDBNull(dt.Rows(index).Item("email")) Then
                            mfr.Email = dt.Rows(index).Item("email")
                        End If
                    Else
                        If index = 0 Then
                            sb.Append("email,")
                        End If
                    End If
                    ' The missing-column report is written once, on row 0, inside the row's
                    ' transaction and before Update. The create branch does the same, so the
                    ' report is produced whichever branch row 0 takes.
                    If index = 0 Then
                        WriteErrorDescription(sb, ErrorSource, con, trans, TransDateTime)
                    End If

                    ' Exceptions other than ManufacturerNotFoundException, including any from
                    ' Update, skip the create branch and go straight to the outer handler.
                    mfr.Update()
                Catch e As ManufacturerNotFoundException
                    ' Create branch: a fresh Manufacturer bound to the same connection and row
                    ' transaction, so it commits or rolls back together with this row's division
                    ' writes.
                    mfr = New Manufacturer(con, trans)
                    ' On row 0 the report buffer is rebuilt so the create branch lists missing
                    ' columns from scratch. The lookup threw before anything was appended, so
                    ' nothing is lost.
                    If index = 0 Then
                        sb = New StringBuilder
                    End If

                    ' The new record takes its key from the row, the same value the failed lookup
                    ' searched for.
                    mfr.Manufacturercode = dt.Rows(index).Item("ManufacturerCode")
                    If Not IsDBNull(dt.Rows(index).Item("ManufacturerName")) Then
                        mfr.Manufacturername = dt.Rows(index).Item("ManufacturerName")
                    End If
                    If dt.Columns.Contains("MFRShortName") Then
                        If Not IsDBNull(dt.Rows(index).Item("MFRShortName")) Then
                            mfr.Abbreviation = dt.Rows(index).Item("MFRShortName")
                        End If
                    Else
                        If index = 0 Then
                            sb.Append("MFRShortName,")
                        End If
                    End If

                    If dt.Columns.Contains("HoAddress1") Then
                        If Not IsDBNull(dt.Rows(index).Item("HoAddress1")) Then
                            mfr.Address1 = dt.Rows(index).Item("HoAddress1")
                        End If
                    Else
                        If index = 0 Then
                            sb.Append("HoAddress1,")
                        End If
                    End If

                    If dt.Columns.Contains("hoAddress2") Then
                        If Not IsDBNull(dt.Rows(index).Item("hoAddress2")) Then
                            mfr.Address2 = dt.Rows(index).Item("hoAddress2")
                        End If
                    Else
                        If index = 0 Then
                            sb.Append("hoAddress2,")
                        End If
                    End If

                    If dt.Columns.Contains("hoaddress3") Then
                        If Not IsDBNull(dt.Rows(index).Item("hoaddress3")) Then
                            mfr.Address3 = dt.Rows(index).Item("hoaddress3")
                        End If
                    Else
                        If index = 0 Then
                            sb.Append("hoaddress3,")
                        End If
                    End If

                    If dt.Columns.Contains("hopincode") Then
                        If Not IsDBNull(dt.Rows(index).Item("hoPincode")) Then
                            mfr.Pincode = dt.Rows(index).Item("hopincode")
                        End If
                    Else
                        If index = 0 Then
                            sb.Append("hopincode,")
                        End If
                    End If

                    If dt.Columns.Contains("Isactive") Then
                        If Not IsDBNull(dt.Rows(index).Item("IsActive")) Then
                            mfr.isActive = dt.Rows(index).Item("Isactive")
                        End If
                    Else
                        If index = 0 Then
                            sb.Append("Isactive,")
                        End If
                    End If

                    If dt.Columns.Contains("CreatedDate") Then
                        If Not IsDBNull(dt.Rows(index).Item("CreatedDate")) Then
                            mfr.CreationDate = dt.Rows(index).Item("CreatedDate")
                        End If
                    Else
                        If index = 0 Then
                            sb.Append("CreatedDate,")
                        End If
                    End If

                    If dt.Columns.Contains("CityCode") Then
                        If Not IsDBNull(dt.Rows(index).Item("CityCode")) Then
                            mfr.Citycode = Val(dt.Rows(index).Item("CityCode"))
                        End If
                    Else
                        If index = 0 Then
                            sb.Append("CityCode,")
                        End If
                    End If

                    If dt.Columns.Contains("state") Then
                        If Not IsDBNull(dt.Rows(index).Item("state")) Then
                            mfr.State = dt.Rows(index).Item("state")
                        End If
                    Else
                        If index = 0 Then
                            sb.Append("state,")
                        End If
                    End If

                    If dt.Columns.Contains("Contactperson1") Then
                        If Not IsDBNull(dt.Rows(index).Item("Contactperson1")) Then
                            mfr.Contactperson1 = dt.Rows(index).Item("Contactperson1")
                        End If
                    Else
                        If index = 0 Then
                            sb.Append("Contactperson1,")
                        End If
                    End If

                    If dt.Columns.Contains("Contactperson2") Then
                        If Not IsDBNull(dt.Rows(index).Item("Contactperson2")) Then
                            mfr.Contactperson2 = dt.Rows(index).Item("Contactperson2")
                        End If
                    Else
                        If index = 0 Then
                            sb.Append("Contactperson2,")
                        End If
                    End If

                    If dt.Columns.Contains("email") Then
                        If Not IsDBNull(dt.Rows(index).Item("email")) Then
                            mfr.Email = dt.Rows(index).Item("email")
                        End If
                    Else
                        If index = 0 Then
                            sb.Append("email,")
                        End If
                    End If
                    If index = 0 Then
                        WriteErrorDescription(sb, ErrorSource, con, trans, TransDateTime)
                    End If

                    ' Persists the new manufacturer. An exception here is not caught by the inner
                    ' Try and goes to the outer handler.
                    mfr.Update()

                End Try
                ' The division step runs after the manufacturer step for every row, in the same
                ' transaction, and uses the manufacturer code as the division code, so each
                ' imported manufacturer ends up with a division of identical code.
                Try
                    ' A missing division throws DivisionNotFoundException, which selects the
                    ' create branch below. The final argument here is False, whereas the
                    ' Manufacturer lookup passes True.
                    div = New Division("Divisioncode='" & Replace(dt.Rows(index).Item("ManufacturerCode") & "", "'", "''") & "'", con, trans, False)
                    ' Resetting sb on row 0 discards the manufacturer's missing-column list, which
                    ' has already been written, so the division report lists only its own missing
                    ' columns.
                    If index = 0 Then
                        sb = New StringBuilder
                    End If
                    ' Re-links an existing division to its manufacturer code on every import.
                    div.Manufacturercode = dt.Rows(index).Item("ManufacturerCode")
                    If Not IsDBNull(dt.Rows(index).Item("ManufacturerName")) Then
                        div.DivisionName = dt.Rows(index).Item("ManufacturerName")
                    End If
                    ' Divisions receive only the name, abbreviation, address lines, pincode,
                    ' active flag and creation date. City, state, contacts and email are applied
                    ' to the manufacturer only.
                    If dt.Columns.Contains("MFRShortName") Then
                        If Not IsDBNull(dt.Rows(index).Item("MFRShortName")) Then
                            ' The division abbreviation keeps at most the first five characters of
                            ' MFRShortName, so "ABCDEFG" becomes "ABCDE", while the manufacturer
                            ' receives the full value.
                            div.Abbreviation = Left(dt.Rows(index).Item("MFRShortName"), 5)
                        End If
                    Else
                        If index = 0 Then
                            sb.Append("MFRShortName,")
                        End If
                    End If

                    If dt.Columns.Contains("HoAddress1") Then
                        If Not IsDBNull(dt.Rows(index).Item("HoAddress1")) Then
                            div.Address1 = dt.Rows(index).Item("HoAddress1")
                        End If
                    Else
                        If index = 0 Then
                            sb.Append("HoAddress1,")
                        End If
                    End If

                    If dt.Columns.Contains("hoAddress2") Then
                        If Not IsDBNull(dt.Rows(index).Item("hoAddress2")) Then
                            div.Address2 = dt.Rows(index).Item("hoAddress2")
                        End If
                    Else
                        If index = 0 Then
                            sb.Append("hoAddress2,")
                        End If
                    End If

                    If dt.Columns.Contains("hoaddress3") Then
                        If Not IsDBNull(dt.Rows(index).Item("hoaddress3")) Then
                            div.Address3 = dt.Rows(index).Item("hoaddress3")
                        End If
                    Else
                        If index = 0 Then
                            sb.Append("hoaddress3,")
                        End If
                    End If

                    If dt.Columns.Contains("hopincode") Then
                        If Not IsDBNull(dt.Rows(index).Item("hoPincode")) Then
                            div.Pincode = dt.Rows(index).Item("hopincode")
                        End If
                    Else
                        If index = 0 Then
                            sb.Append("hopincode,")
                        End If
                    End If

                    If dt.Columns.Contains("Isactive") Then
                        If Not IsDBNull(dt.Rows(index).Item("IsActive")) Then
                            div.isActive = dt.Rows(index).Item("Isactive")
                        End If
                    Else
                        If index = 0 Then
                            sb.Append("Isactive,")
                        End If
                    End If

                    If dt.Columns.Contains("CreatedDate") Then
                        If Not IsDBNull(dt.Rows(index).Item("CreatedDate")) Then
                            div.CreationDate = dt.Rows(index).Item("CreatedDate")
                        End If
                    Else
                        If index = 0 Then
                            sb.Append("CreatedDate,")
                        End If
                    End If

                    ' The division report is written under the Division label, separately from the
                    ' manufacturer report.
                    If index = 0 Then
                        WriteErrorDescription(sb, sourceDiv, con, trans, TransDateTime)
                    End If

                    div.Update()

                Catch e As DivisionNotFoundException
                    ' Create branch for a division: a new Division and a DivisionTrans are both
                    ' built on the row's transaction and are written together at the end of this
                    ' branch.
                    div = New Division(con, trans)
                    divTrans = New DivisionTrans(con, trans)
                    ' MonthOfStatistics takes the month and two-digit year of Transdate with the
                    ' day fixed to the literal 01, so any day within a given month yields the same
                    ' value. CDate parses with the current culture, so a Transdate that cannot be
                    ' parsed throws and aborts the import.
                    divTrans.MonthOfStatistics = Format(CDate(Transdate), "01/MM/yy")
                    ' The DivisionTrans record carries the same code as both its division code and
                    ' its manufacturer code.
                    divTrans.DivisionCode = dt.Rows(index).Item("ManufacturerCode")
                    divTrans.Manufacturercode = dt.Rows(index).Item("ManufacturerCode")

                    div.DivisionCode = dt.Rows(index).Item("ManufacturerCode")
                    div.Manufacturercode = dt.Rows(index).Item("ManufacturerCode")
                    If Not IsDBNull(dt.Rows(index).Item("ManufacturerName")) Then
                        div.DivisionName = dt.Rows(index).Item("ManufacturerName")
                    End If

                    ' This reset comes after the code and name are set but before any append, so
                    ' the division report starts empty on row 0.
                    If index = 0 Then
                        sb = New StringBuilder
                    End If

                    If dt.Columns.Contains("MFRShortName") Then
                        If Not IsDBNull(dt.Rows(index).Item("MFRShortName")) Then
                            div.Abbreviation = Left(dt.Rows(index).Item("MFRShortName"), 5)
                        End If
                    Else
                        If index = 0 Then
                            sb.Append("MFRShortName,")
                        End If
                    End If

                    If dt.Columns.Contains("HoAddress1") Then
                        If Not IsDBNull(dt.Rows(index).Item("HoAddress1")) Then
                            div.Address1 = dt.Rows(index).Item("HoAddress1")
                        End If
                    Else
                        If index = 0 Then
                            sb.Append("HoAddress1,")
                        End If
                    End If

                    If dt.Columns.Contains("hoAddress2") Then
                        If Not IsDBNull(dt.Rows(index).Item("hoAddress2")) Then
                            div.Address2 = dt.Rows(index).Item("hoAddress2")
                        End If
                    Else
                        If index = 0 Then
                            sb.Append("hoAddress2,")
                        End If
                    End If

                    If dt.Columns.Contains("hoaddress3") Then
                        If Not IsDBNull(dt.Rows(index).Item("hoaddress3")) Then
                            div.Address3 = dt.Rows(index).Item("hoaddress3")
                        End If
                    Else
                        If index = 0 Then
                            sb.Append("hoaddress3,")
                        End If
                    End If

                    ' This branch checks "hoPincode" rather than "hopincode". Either spelling
                    ' finds the same column through the case-insensitive lookup.
                    If dt.Columns.Contains("hoPincode") Then
                        If Not IsDBNull(dt.Rows(index).Item("hoPincode")) Then
                            div.Pincode = dt.Rows(index).Item("hopincode")
                        End If
                    Else
                        If index = 0 Then
                            sb.Append("hopincode,")
                        End If
                    End If

                    If dt.Columns.Contains("Isactive") Then
                        If Not IsDBNull(dt.Rows(index).Item("IsActive")) Then
                            div.isActive = dt.Rows(index).Item("Isactive")
                        End If
                    Else
                        If index = 0 Then
                            sb.Append("Isactive,")
                        End If
                    End If

                    If dt.Columns.Contains("CreatedDate") Then
                        If Not IsDBNull(dt.Rows(index).Item("CreatedDate")) Then
                            div.CreationDate = dt.Rows(index).Item("CreatedDate")
                        End If
                    Else
                        If index = 0 Then
                            sb.Append("CreatedDate,")
                        End If
                    End If

                    If index = 0 Then
                        WriteErrorDescription(sb, sourceDiv, con, trans, TransDateTime)
                    End If

                    ' The division is saved before its DivisionTrans. A DivisionTrans is created
                    ' only for new divisions, never when an existing division is updated.
                    div.Update()
                    divTrans.Update()

                End Try

                ' Commit makes this row's manufacturer, division and any DivisionTrans durable
                ' together.
                trans.Commit()

                ' Clearing trans after the commit keeps the outer handler from rolling back an
                ' already committed transaction if the next row's BeginTransaction fails.
                trans = Nothing
            Next
            ' Reached only after every row has been committed.
            Return True
        Catch ex As Exception
            ' The failure is logged with Nothing as the transaction argument, before the rollback
            ' of the row in progress. The message text is the same one shown to the user below.
            UpdateErrorDescInSyncErrorLog(con, Nothing, ErrorType.Master, ErrorSource, Util.FormatErrorMessage(ex, ErrorMsgFormat.TextOnly), TransDateTime)
            ' trans is Nothing here only when the failure happened in BeginTransaction itself,
            ' before a new transaction was assigned for the row.
            If Not trans Is Nothing Then
                trans.Rollback()
            End If
            ' The failure is reported to the user as well as logged, while the caller learns of it
            ' only through the False return value.
            XtraMessageBox.Show(Util.FormatErrorMessage(ex, ErrorMsgFormat.TextOnly), msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
            ' Rows committed before the failing one remain in the database even though False is
            ' returned.
            Return False
        End Try
    End Function

End Class
