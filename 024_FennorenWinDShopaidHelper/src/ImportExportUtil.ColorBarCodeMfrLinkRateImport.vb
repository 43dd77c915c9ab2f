' Imports DataTable rows into four master tables (Colour, Barcode, ManufacturerSupplierLink,
' RateMaster) using the caller's connection and transaction. For each row the code looks up the
' existing record by a key filter. When the type's not-found exception is raised, it builds a new
' record with the key set instead. Optional columns are copied only when the table has them and
' the value is not DBNull, and then Update is called for that row. The Colour and Barcode imports
' also gather the names of missing optional columns on the first row and pass them to
' WriteErrorDescription once. In all four functions, any other exception stops the loop, shows a
' message box and returns False.
Imports Fennoren.DShopaid
Imports Fennoren.Win.Shopaid4Sql
Imports Fennoren.Win.Dshopaid
Imports System.Runtime.InteropServices
Imports DevExpress.XtraEditors

Partial Public Class ImportExportUtil


    ''' <summary>
    ''' Upserts Colour records keyed on Colorcode and returns True once every row has been updated.
    ''' TransDateTime defaults to midnight and is used only for the error-description and sync-log
    ''' calls.
    ''' </summary>
    Private Function ColorImport(ByVal dt As DataTable, ByVal Transdate As String, ByVal con As System.Data.IDbConnection, ByVal Trans As System.Data.IDbTransaction, Optional ByVal TransDateTime As Date = #12:00:00 AM#) As Boolean
        Dim C As Fennoren.DShopaid.Data4Sql.Colour
        Dim i As Integer
        Dim strBuilder As New System.Text.StringBuilder
        Dim tblName As String = "Colour"
        Try
            For i = 0 To dt.Rows.Count - 1
                Try
                    ' Single quotes are doubled so the code stays inside the SQL literal; for
                    ' example, A'B becomes the filter ColorCode = 'A''B'.
                    C = New Fennoren.DShopaid.Data4Sql.Colour("ColorCode = '" & dt.Rows(i)("Colorcode").ToString().Replace("'", "''") & "'", con, Trans, False)

                Catch ex As ColourNotFoundException
                    ' Only ColourNotFoundException leads to a new record; any other failure during
                    ' lookup reaches the outer Catch and ends the whole import.
                    C = New Fennoren.DShopaid.Data4Sql.Colour(con, Trans)
                    C.ColorCode = dt.Rows(i)("Colorcode")
                End Try
                ' ColorName is copied with no column or DBNull check, so the table must have this
                ' column; if the column is absent, the DataRow indexer throws and the outer Catch
                ' takes over.
                C.ColorName = dt.Rows(i)("ColorName")


                ' The column set is the same for every row, so a missing column is recorded only
                ' when i = 0; this lists each name once, for example "Abbreviation,isActive," when
                ' both are absent.
                If dt.Columns.Contains("Abbreviation") Then
                    If Not IsDBNull(dt.Rows(i)("Abbreviation")) Then C.Abbreviation = dt.Rows(i)("Abbreviation")
                ElseIf i = 0 Then
                    strBuilder.Append("Abbreviation,")
                End If
                If dt.Columns.Contains("CreationDate") Then
                    If Not IsDBNull(dt.Rows(i)("CreationDate")) Then C.CreationDate = dt.Rows(i)("CreationDate")
                ElseIf i = 0 Then
                    strBuilder.Append("CreationDate,")
                End If

                If dt.Columns.Contains("ModifiedDate") Then
                    If Not IsDBNull(dt.Rows(i)("ModifiedDate")) Then C.ModifiedDate = dt.Rows(i)("ModifiedDate")
                ElseIf i = 0 Then
                    strBuilder.Append("ModifiedDate,")

                End If
                If dt.Columns.Contains("CreatedbyUser") Then
                    If Not IsDBNull(dt.Rows(i)("CreatedbyUser")) Then C.CreatedbyUser = dt.Rows(i)("CreatedbyUser")
                ElseIf i = 0 Then
                    strBuilder.Append("CreatedbyUser,")

                End If
                If dt.Columns.Contains("ModifiedbyUser") Then
                    If Not IsDBNull(dt.Rows(i)("ModifiedbyUser")) Then C.ModifiedbyUser = dt.Rows(i)("ModifiedbyUser")
                ElseIf i = 0 Then
                    strBuilder.Append("ModifiedbyUser,")

                End If
                If dt.Columns.Contains("isActive") Then
                    If Not IsDBNull(dt.Rows(i)("isActive")) Then C.isActive = dt.Rows(i)("isActive")
                ElseIf i = 0 Then
                    strBuilder.Append("isActive,")

                End If
                ' This runs once, after the first row's column checks and before its Update; an
                ' empty table skips the loop, never reaches this call, and returns True.
                If i = 0 Then WriteErrorDescription(strBuilder, tblName, con, Trans, TransDateTime)
                ' Update writes either the loaded or the new record through the Trans given to the
                ' constructor.
                C.Update()

            Next

            Return True
        Catch ex As Exception
            ' Rows updated before the failure are not undone here; the log call gets the
            ' connection and Nothing in place of the transaction.
            UpdateErrorDescInSyncErrorLog(con, Nothing, ImportExportUtil.ErrorType.Master, tblName, Util.FormatErrorMessage(ex, ErrorMsgFormat.DBError), TransDateTime)

            ' The failure is shown to the user as well as returned as False, so callers running
            ' without a UI still get a modal box.
            XtraMessageBox.Show("Error In Master Import - " & Util.FormatErrorMessage(ex, ErrorMsgFormat.DBError), msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Upserts Barcode records keyed on the Barcode column, using the same lookup, missing-column
    ''' report and error handling as ColorImport.
    ''' </summary>
    Private Function BarCodeImport(ByVal dt As DataTable, ByVal Transdate As String, ByVal con As System.Data.IDbConnection, ByVal Trans As System.Data.IDbTransaction, Optional ByVal TransDateTime As Date = #12:00:00 AM#) As Boolean
        Dim Bar As Fennoren.DShopaid.Data4Sql.Barcode
        Dim i As Integer
        Dim strBuilder As New System.Text.StringBuilder
        Dim tblName As String = "Barcode"
        Try
            For i = 0 To dt.Rows.Count - 1
                Try
                    Bar = New Fennoren.DShopaid.Data4Sql.Barcode("Barcode = '" & dt.Rows(i)("Barcode").ToString().Replace("'", "''") & "'", con, Trans, False)

                Catch ex As BarcodeNotFoundException
                    Bar = New Fennoren.DShopaid.Data4Sql.Barcode(con, Trans)
                    Bar.Barcode = dt.Rows(i)("Barcode")
                    ' Productcode is set only when the barcode is new, so an existing barcode
                    ' keeps its stored product code even if the row lists a different one.
                    Bar.Productcode = dt.Rows(i)("Productcode")
                End Try

                If dt.Columns.Contains("CreationDate") Then
                    ' The source column CreationDate is mapped to the CreatedDate property, and
                    ' the user columns are CreatedUser and ModifiedUser, unlike the Colour import.
                    If Not IsDBNull(dt.Rows(i)("CreationDate")) Then Bar.CreatedDate = dt.Rows(i)("CreationDate")
                ElseIf i = 0 Then
                    strBuilder.Append("CreationDate,")
                End If

                If dt.Columns.Contains("CreatedUser") Then
                    If Not IsDBNull(dt.Rows(i)("CreatedUser")) Then Bar.CreatedUser = dt.Rows(i)("CreatedUser")
                ElseIf i = 0 Then
                    strBuilder.Append("CreatedUser,")
                End If

                If dt.Columns.Contains("ModifiedDate") Then
                    If Not IsDBNull(dt.Rows(i)("ModifiedDate")) Then Bar.ModifiedDate = dt.Rows(i)("ModifiedDate")
                ElseIf i = 0 Then
                    strBuilder.Append("ModifiedDate,")
                End If

                If dt.Columns.Contains("ModifiedUser") Then
                    If Not IsDBNull(dt.Rows(i)("ModifiedUser")) Then Bar.ModifiedUser = dt.Rows(i)("ModifiedUser")
                ElseIf i = 0 Then
                    strBuilder.Append("ModifiedUser,")
                End If
                ' As in ColorImport, the missing-column names are written once, on the first row,
                ' before that row's Update.
                If i = 0 Then WriteErrorDescription(strBuilder, tblName, con, Trans, TransDateTime)
                Bar.Update()

            Next

            Return True
        Catch ex As Exception
            ' The failure is logged under the Barcode table name before the message box is shown.
            UpdateErrorDescInSyncErrorLog(con, Nothing, ImportExportUtil.ErrorType.Master, tblName, Util.FormatErrorMessage(ex, ErrorMsgFormat.DBError), TransDateTime)
            XtraMessageBox.Show("Error In Master Import - " & Util.FormatErrorMessage(ex, ErrorMsgFormat.DBError), msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Upserts manufacturer-supplier links keyed on the pair of codes. Missing optional columns are
    ''' not reported, and a failure is only shown in a message box, with no sync-log entry.
    ''' </summary>
    Private Function MFRLINKImport(ByVal dt As DataTable, ByVal Transdate As String, ByVal con As System.Data.IDbConnection, ByVal trans As System.Data.IDbTransaction) As Boolean
        Dim i As Integer

        Try
            For i = 0 To dt.Rows.Count - 1
                Dim link As Data4Sql.ManufacturerSupplierLink
                Try
                    ' Both key parts are escaped separately; manufacturer M1 with supplier S'1
                    ' gives ManufacturerCode = 'M1' And SupplierCode = 'S''1'.
                    link = New Data4Sql.ManufacturerSupplierLink("ManufacturerCode = '" & dt.Rows(i)("ManufacturerCode").ToString().Replace("'", "''") & "' And SupplierCode = '" & dt.Rows(i)("SupplierCode").ToString().Replace("'", "''") & "'", con, trans, False)
                Catch ex As ManufacturerSupplierLinkNotFoundException
                    link = New Data4Sql.ManufacturerSupplierLink(con, trans)
                    link.ManufacturerCode = dt.Rows(i)("ManufacturerCode")
                    ' Both key columns are required; on a new link they are copied as they are,
                    ' with no DBNull check.
                    link.SupplierCode = dt.Rows(i)("SupplierCode")
                End Try

                ' An absent Priority, ModifiedUser or ModifiedDate column is skipped without
                ' notice, so on an existing link the stored value is kept.
                If dt.Columns.Contains("Priority") Then
                    If Not IsDBNull(dt.Rows(i)("Priority")) Then link.Priority = dt.Rows(i)("Priority")
                End If

                If dt.Columns.Contains("ModifiedUser") Then
                    If Not IsDBNull(dt.Rows(i)("ModifiedUser")) Then link.ModifiedUser = dt.Rows(i)("ModifiedUser")
                End If
                If dt.Columns.Contains("ModifiedDate") Then
                    If Not IsDBNull(dt.Rows(i)("ModifiedDate")) Then link.ModifiedDate = dt.Rows(i)("ModifiedDate")
                End If

                link.Update()


            Next

            Return True
        Catch ex As Exception
            XtraMessageBox.Show("Error In Master Import - " & Util.FormatErrorMessage(ex, ErrorMsgFormat.DBError), msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Upserts RateMaster records keyed on RateID, with no missing-column report or sync-log entry.
    ''' If RateID is the table's only column, new rates get just their RateID before Update.
    ''' </summary>
    Private Function RateImport(ByVal dt As DataTable, ByVal Transdate As String, ByVal con As System.Data.IDbConnection, ByVal trans As System.Data.IDbTransaction) As Boolean
        Dim i As Integer

        Try
            For i = 0 To dt.Rows.Count - 1
                Dim rate As Data4Sql.RateMaster
                Try
                    ' RateID is put in the filter as a quoted string whatever its column type,
                    ' with quotes doubled as in the other imports.
                    rate = New Data4Sql.RateMaster("RateID= '" & dt.Rows(i)("RateID").ToString().Replace("'", "''") & "'", con, trans, False)
                Catch ex As RateMasterNotFoundException
                    rate = New Data4Sql.RateMaster(con, trans)
                    rate.RateID = dt.Rows(i)("RateID")
                End Try

                ' Each remaining column is optional; a DBNull value leaves the property as loaded,
                ' or as it was after construction for a new rate.
                If dt.Columns.Contains("Productcode") Then
                    If Not IsDBNull(dt.Rows(i)("Productcode")) Then rate.Productcode = dt.Rows(i)("Productcode")
                End If
                If dt.Columns.Contains("Ratetype") Then
                    If Not IsDBNull(dt.Rows(i)("Ratetype")) Then rate.Ratetype = dt.Rows(i)("Ratetype")
                End If
                If dt.Columns.Contains("RateDesc") Then
                    If Not IsDBNull(dt.Rows(i)("RateDesc")) Then rate.RateDesc = dt.Rows(i)("RateDesc")
                End If
                If dt.Columns.Contains("Calcpercentage") Then
                    If Not IsDBNull(dt.Rows(i)("Calcpercentage")) Then rate.Calcpercentage = dt.Rows(i)("Calcpercentage")
                End If
                If dt.Columns.Contains("Creationdate") Then
                    If Not IsDBNull(dt.Rows(i)("Creationdate")) Then rate.Creationdate = dt.Rows(i)("Creationdate")
                End If
                If dt.Columns.Contains("Createdbyuser") Then
                    If Not IsDBNull(dt.Rows(i)("Createdbyuser")) Then rate.Createdbyuser = dt.Rows(i)("Createdbyuser")
                End If
                If dt.Columns.Contains("Modifiedbyuser") Then
                    If Not IsDBNull(dt.Rows(i)("Modifiedbyuser")) Then rate.Modifiedbyuser = dt.Rows(i)("Modifiedbyuser")
                End If
                If dt.Columns.Contains("Modifieddate") Then
                    If Not IsDBNull(dt.Rows(i)("Modifieddate")) Then rate.Modifieddate = dt.Rows(i)("Modifieddate")
                End If
                If dt.Columns.Contains("isActive") Then
                    If Not IsDBNull(dt.Rows(i)("isActive")) Then rate.isActive = dt.Rows(i)("isActive")
                End If
                If dt.Columns.Contains("OrderId") Then
                    If Not IsDBNull(dt.Rows(i)("OrderId")) Then rate.OrderId = dt.Rows(i)("OrderId")
                End If


                rate.Update()


            Next

            Return True
        Catch ex As Exception
            ' Rows already updated before the failing row are left as they are; the caller only
            ' learns of the failure through the False return.
            XtraMessageBox.Show("Error In Master Import - " & Util.FormatErrorMessage(ex, ErrorMsgFormat.DBError), msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        End Try

    End Function

End Class
