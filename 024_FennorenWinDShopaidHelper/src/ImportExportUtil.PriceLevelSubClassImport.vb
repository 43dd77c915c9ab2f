' Imports rows of a DataTable into price level headers, price level details and sub classes. Each
' routine walks the rows in order and loads the existing record through a filter string on its
' code, with single quotes doubled. For most routines, a not-found exception makes it create a new
' record instead, while the "I" header variant skips that row. Only columns that are present and
' non-null are copied. Columns missing from the table are gathered on the first row and passed
' once to WriteErrorDescription before that row's Update. The price level routines run on the
' caller's connection and transaction, whereas SubClassImport opens and commits its own
' transaction per row; any other exception ends the loop, is logged through
' UpdateErrorDescInSyncErrorLog, is shown in a message box and yields False.
Imports Fennoren
Imports Fennoren.DShopaid
Imports Fennoren.DShopaid.Data4Sql
Imports System.Text
Imports System.Data.SqlClient
Imports DevExpress.XtraEditors

Partial Public Class ImportExportUtil

#Region "Central Office Import"



#Region "Root Level Masters"

#Region "Price Level Master Import"
    ''' <summary>
    ''' Creates or updates one PriceLevelHeader per row, keyed by PriceLevelCode, on the caller's
    ''' con and trans, and never commits or rolls back. It returns True when every row is written,
    ''' including an empty table, where the loop never runs and WriteErrorDescription is never
    ''' called. It returns False after the first failure, and rows updated before that failure
    ''' remain in the caller's transaction.
    ''' </summary>
    Private Function PriceLevelHeaderImport(ByVal dt As DataTable, ByVal Transdate As String, _
                           ByVal con As IDbConnection, ByVal trans As IDbTransaction, Optional ByVal TransDateTime As Date = Nothing) As Boolean
        Dim i As Integer
        ' Comma-terminated list of expected columns absent from dt; for example, a table lacking
        ' PriceLevelType and ModifiedBy yields "PriceLevelType,ModifiedBy,". It is filled only
        ' while i is 0, since every row shares the table's columns.
        Dim usersmnotfound As New System.Text.StringBuilder
        Dim user_code As String
        Dim eventLogTableId As String = "PriceLevelHeader"
        Try
            Dim oPriceLevel As PriceLevelHeader
            For i = 0 To dt.Rows.Count - 1
                Try
                    ' Quotes are doubled so a code like AB'C becomes the filter "PriceLevelCode =
                    ' 'AB''C'". Only the not-found exception is caught here; any other failure in
                    ' the constructor goes to the outer Catch and stops the import.
                    oPriceLevel = New PriceLevelHeader _
                    ("PriceLevelCode = '" & dt.Rows(i)("PriceLevelCode").ToString().Replace("'", "''") & "'", con, trans, False)

                Catch PriceLevelfnf As PriceLevelHeaderNotFoundException
                    user_code = dt.Rows(i)("PriceLevelCode")
                    ' The new header is built on the same con and trans, so its later Update joins
                    ' the caller's transaction. Only PriceLevelCode is set here, and the other
                    ' fields come from the column blocks below.
                    oPriceLevel = New PriceLevelHeader(con, trans)
                    oPriceLevel.PriceLevelCode = dt.Rows(i)("PriceLevelCode")

                End Try

                ' Each column block follows one pattern: a present, non-null value overwrites the
                ' field, DBNull keeps the loaded or default value, and an absent column is noted
                ' once on row 0. CStr, CInt and CDate throw on unconvertible data, which aborts
                ' the whole import through the outer Catch.
                If dt.Columns.Contains("PriceLevelAbbreviation") Then
                    If Not (IsDBNull(dt.Rows(i)("PriceLevelAbbreviation"))) Then
                        oPriceLevel.PriceLevelAbbreviation = CStr(dt.Rows(i)("PriceLevelAbbreviation"))

                    End If
                Else
                    If i = 0 Then
                        usersmnotfound.Append("PriceLevelAbbreviation,")
                    End If
                End If

                If dt.Columns.Contains("PriceLevelDescription") Then
                    If Not (IsDBNull(dt.Rows(i)("PriceLevelDescription"))) Then
                        oPriceLevel.PriceLevelDescription = CStr(dt.Rows(i)("PriceLevelDescription"))

                    End If
                Else
                    If i = 0 Then
                        usersmnotfound.Append("PriceLevelDescription,")
                    End If
                End If

                If dt.Columns.Contains("PriceLevelType") Then
                    If Not (IsDBNull(dt.Rows(i)("PriceLevelType"))) Then
                        oPriceLevel.PriceLevelType = CInt(dt.Rows(i)("PriceLevelType"))

                    End If
                Else
                    If i = 0 Then
                        usersmnotfound.Append("PriceLevelType,")
                    End If
                End If

                ' The source column is CreatedDate but the target property is CreationDate, so
                ' renaming either side breaks this mapping.
                If dt.Columns.Contains("CreatedDate") Then
                    If Not (IsDBNull(dt.Rows(i)("CreatedDate"))) Then
                        oPriceLevel.CreationDate = CDate(dt.Rows(i)("CreatedDate"))

                    End If
                Else
                    If i = 0 Then
                        usersmnotfound.Append("CreatedDate,")
                    End If
                End If

                If dt.Columns.Contains("CreatedBy") Then
                    If Not (IsDBNull(dt.Rows(i)("CreatedBy"))) Then
                        oPriceLevel.CreatedByUser = CStr(dt.Rows(i)("CreatedBy"))

                    End If
                Else
                    If i = 0 Then
                        usersmnotfound.Append("CreatedBy,")
                    End If
                End If

                If dt.Columns.Contains("ModifiedDate") Then
                    If Not (IsDBNull(dt.Rows(i)("ModifiedDate"))) Then
                        oPriceLevel.ModifiedDate = CDate(dt.Rows(i)("ModifiedDate"))

                    End If
                Else
                    If i = 0 Then
                        usersmnotfound.Append("ModifiedDate,")
                    End If
                End If

                If dt.Columns.Contains("ModifiedBy") Then
                    If Not (IsDBNull(dt.Rows(i)("ModifiedBy"))) Then
                        oPriceLevel.ModifiedByUser = CStr(dt.Rows(i)("ModifiedBy"))

                    End If
                Else
                    If i = 0 Then
                        usersmnotfound.Append("ModifiedBy,")
                    End If
                End If

                ' IsActive is set here rather than read from dt, so importing a header always
                ' marks it active, even if it was inactive before.
                oPriceLevel.IsActive = True


                ' Placed after all of row 0's column checks so the list is complete, and before
                ' the first Update. It is called even when no column is missing.
                If i = 0 Then
                    WriteErrorDescription(usersmnotfound, eventLogTableId, con, trans, TransDateTime)
                End If
                oPriceLevel.Update()
            Next
            Return True
        Catch ex As Exception
            ' The failure is logged on con with Nothing as the transaction, under the table id,
            ' using the detailed message format.
            UpdateErrorDescInSyncErrorLog(con, Nothing, ErrorType.Master, eventLogTableId, Util.FormatErrorMessage(ex, ErrorMsgFormat.Detailed), TransDateTime)
            ' The message box is modal, so the import does not return until the user dismisses it.
            XtraMessageBox.Show(Util.FormatErrorMessage(ex, ErrorMsgFormat.Detailed), msgheader, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            Return False
        End Try


    End Function
#End Region

#End Region

#End Region

#Region "Import Fac To Hq Meta Spid changes "


#End Region

#Region "Level Three tables"

#Region "Price Level Detail Import"
    ''' <summary>
    ''' This creates or updates one price level detail per row, looked up by PriceLevelCode
    ''' and ProductCode. All writes run on the caller's con and trans, and this function never commits or
    ''' rolls back.
    ''' </summary>
    Private Function PriceLevelDetailImport(ByVal dt As DataTable, ByVal Transdate As String, _
                          ByVal con As IDbConnection, ByVal trans As IDbTransaction, Optional ByVal TransDateTime As Date = Nothing) As Boolean
        Dim i As Integer
        Dim usersmnotfound As New System.Text.StringBuilder
        Dim user_code As String
        Dim eventLogTableId As String = "PriceLevelDetail"
        Try
            Dim oPriceLevel As PriceLevelDetail
            For i = 0 To dt.Rows.Count - 1
                Try
                    ' For PriceLevelCode AB'C and ProductCode 42, the filter becomes
                    ' "PriceLevelCode = 'AB''C' AND ProductCode = 42". ProductCode is passed
                    ' through CInt and left unquoted, so a non-numeric value throws
                    ' InvalidCastException, which is not the not-found exception and ends the
                    ' import.
                    Dim detailFilter As String = "PriceLevelCode = '" & dt.Rows(i)("PriceLevelCode").ToString().Replace("'", "''") & "'"
                    ' When ProductCode is absent or null, the lookup uses PriceLevelCode alone,
                    ' and which detail gets loaded then depends on PriceLevelDetail.
                    If dt.Columns.Contains("ProductCode") AndAlso Not IsDBNull(dt.Rows(i)("ProductCode")) Then
                        detailFilter &= " AND ProductCode = " & CInt(dt.Rows(i)("ProductCode")).ToString()
                    End If
                    oPriceLevel = New PriceLevelDetail _
                    (detailFilter, con, trans, False)

                Catch PriceLevelfnf As PriceLevelDetailNotFoundException
                    user_code = dt.Rows(i)("PriceLevelCode")
                    ' A new detail gets PriceLevelCode here and ProductCode from the block below,
                    ' so both parts of the lookup key are set before Update.
                    oPriceLevel = New PriceLevelDetail(con, trans)
                    oPriceLevel.PriceLevelCode = dt.Rows(i)("PriceLevelCode")

                End Try

                ' For an existing detail, this rewrites ProductCode with the same value that the
                ' filter matched on.
                If dt.Columns.Contains("ProductCode") Then
                    If Not (IsDBNull(dt.Rows(i)("ProductCode"))) Then
                        oPriceLevel.ProductCode = CInt(dt.Rows(i)("ProductCode"))

                    End If
                Else
                    If i = 0 Then
                        usersmnotfound.Append("ProductCode,")
                    End If
                End If

                If dt.Columns.Contains("LinkedMasterCode") Then
                    If Not (IsDBNull(dt.Rows(i)("LinkedMasterCode"))) Then
                        oPriceLevel.LinkedMasterCode = CInt(dt.Rows(i)("LinkedMasterCode"))

                    End If
                Else
                    If i = 0 Then
                        usersmnotfound.Append("LinkedMasterCode,")
                    End If
                End If
                ' Unlike the header import, details have no IsActive assignment; prices and
                ' percentages are copied as Double through CDbl.
                If dt.Columns.Contains("ItemCost") Then
                    If Not (IsDBNull(dt.Rows(i)("ItemCost"))) Then
                        oPriceLevel.ItemCost = CDbl(dt.Rows(i)("ItemCost"))

                    End If
                Else
                    If i = 0 Then
                        usersmnotfound.Append("ItemCost,")
                    End If
                End If

                If dt.Columns.Contains("MRP") Then
                    If Not (IsDBNull(dt.Rows(i)("MRP"))) Then
                        oPriceLevel.MRP = CDbl(dt.Rows(i)("MRP"))

                    End If
                Else
                    If i = 0 Then
                        usersmnotfound.Append("MRP,")
                    End If
                End If

                If dt.Columns.Contains("MarginPercentage") Then
                    If Not (IsDBNull(dt.Rows(i)("MarginPercentage"))) Then
                        oPriceLevel.MarginPercentage = CDbl(dt.Rows(i)("MarginPercentage"))

                    End If
                Else
                    If i = 0 Then
                        usersmnotfound.Append("MarginPercentage,")
                    End If
                End If

                If dt.Columns.Contains("DiscountPercentage") Then
                    If Not (IsDBNull(dt.Rows(i)("DiscountPercentage"))) Then
                        oPriceLevel.DiscountPercentage = CDbl(dt.Rows(i)("DiscountPercentage"))

                    End If
                Else
                    If i = 0 Then
                        usersmnotfound.Append("DiscountPercentage,")
                    End If
                End If
                If dt.Columns.Contains("Price") Then
                    If Not (IsDBNull(dt.Rows(i)("Price"))) Then
                        oPriceLevel.Price = CDbl(dt.Rows(i)("Price"))

                    End If
                Else
                    If i = 0 Then
                        usersmnotfound.Append("Price,")
                    End If
                End If
                ' Same timing as in the header import: called once, after row 0's column checks
                ' and before its Update.
                If i = 0 Then
                    WriteErrorDescription(usersmnotfound, eventLogTableId, con, trans, TransDateTime)
                End If
                ' Called on the object built with the caller's con and trans; this function does
                ' no commit.
                oPriceLevel.Update()
            Next
            Return True
        Catch ex As Exception
            UpdateErrorDescInSyncErrorLog(con, Nothing, ErrorType.Master, eventLogTableId, Util.FormatErrorMessage(ex, ErrorMsgFormat.Detailed), TransDateTime)
            XtraMessageBox.Show(Util.FormatErrorMessage(ex, ErrorMsgFormat.Detailed), msgheader, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            Return False
        End Try


    End Function
#End Region

#End Region

#Region "latest import"

#Region "priceleveel"
    ''' <summary>
    ''' Update-only variant that touches just Validity, ValidFrom and ValidTo on existing headers.
    ''' When no header matches a row's PriceLevelCode, the empty Catch skips that row silently and
    ''' creates nothing. It uses the caller's con and trans and does no commit.
    ''' </summary>
    Private Function PriceLevelHeaderImportI(ByVal dt As DataTable, ByVal Transdate As String, _
                                  ByVal con As IDbConnection, ByVal trans As IDbTransaction, Optional ByVal TransDateTime As Date = Nothing) As Boolean
        Dim i As Integer
        Dim usersmnotfound As New System.Text.StringBuilder
        Dim user_code As String
        Dim eventLogTableId As String = "PriceLevelHeader"
        Try
            Dim oPriceLevel As PriceLevelHeader
            For i = 0 To dt.Rows.Count - 1
                Try
                    oPriceLevel = New PriceLevelHeader _
                    ("PriceLevelCode = '" & dt.Rows(i)("PriceLevelCode").ToString().Replace("'", "''") & "'", con, trans, False)


                    ' Field copying sits inside the Try so that it runs only once the header has
                    ' been found.
                    If dt.Columns.Contains("Validity") Then
                        If Not (IsDBNull(dt.Rows(i)("Validity"))) Then
                            oPriceLevel.Validity = CBool(dt.Rows(i)("Validity"))

                        End If
                    Else
                        If i = 0 Then
                            usersmnotfound.Append("Validity,")
                        End If
                    End If

                    If dt.Columns.Contains("ValidFrom") Then
                        If Not (IsDBNull(dt.Rows(i)("ValidFrom"))) Then
                            oPriceLevel.ValidFrom = CDate(dt.Rows(i)("ValidFrom"))

                        End If
                    Else
                        If i = 0 Then
                            usersmnotfound.Append("ValidFrom,")
                        End If
                    End If
                    If dt.Columns.Contains("ValidTo") Then
                        If Not (IsDBNull(dt.Rows(i)("ValidTo"))) Then
                            oPriceLevel.ValidTo = CDate(dt.Rows(i)("ValidTo"))

                        End If
                    Else
                        If i = 0 Then
                            usersmnotfound.Append("ValidTo,")
                        End If
                    End If

                    ' Because this call is inside the Try, if row 0's header is not found, the
                    ' missing-column list is never built or written during this call.
                    If i = 0 Then
                        WriteErrorDescription(usersmnotfound, eventLogTableId, con, trans, TransDateTime)
                    End If
                    ' Only Validity, ValidFrom and ValidTo have been changed on the loaded header
                    ' before this Update.
                    oPriceLevel.Update()
                Catch PriceLevelfnf As PriceLevelHeaderNotFoundException

                End Try

            Next
            ' Returns True even when every row was skipped as not found.
            Return True
        Catch ex As Exception
            UpdateErrorDescInSyncErrorLog(con, Nothing, ErrorType.Master, eventLogTableId, Util.FormatErrorMessage(ex, ErrorMsgFormat.Detailed), TransDateTime)
            XtraMessageBox.Show(Util.FormatErrorMessage(ex, ErrorMsgFormat.Detailed), msgheader, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            Return False
        End Try


    End Function

#End Region

#Region "subclass"

    ''' <summary>
    ''' Creates or updates one SubClass per row, keyed by SubClassCode. Each row is committed in its
    ''' own transaction, so the return value of False means only that some row failed and that rows
    ''' before it are already saved.
    ''' </summary>
    Private Function SubClassImport(ByVal dt As DataTable, _
               ByVal Transdate As String, _
               ByVal con As IDbConnection, _
               ByVal trans As IDbTransaction, Optional ByVal TransDateTime As Date = Nothing) As Boolean


        Dim i As Integer
        Dim usersmnotfound As New System.Text.StringBuilder
        Dim usrcode As String
        Dim subcls As SubClass
        Dim eventlogkey As String = "SubClass"

        Try

            For i = 0 To dt.Rows.Count - 1
                ' Replaces the trans argument with a fresh transaction on con for each row. The
                ' rows therefore never join the caller's transaction, and each committed row stays
                ' saved even if a later row fails.
                trans = con.BeginTransaction

                Try

                    ' The filter uses the same quote doubling as the price level lookups; for
                    ' example, SubClassCode X'1 becomes "SubClassCode = 'X''1'".
                    subcls = New SubClass("SubClassCode = '" & dt.Rows(i)("SubClassCode").ToString().Replace("'", "''") & "'", con, trans, False)

                Catch suicfnf As SubClassNotFoundException
                    ' CStr throws on a DBNull code, so a row without a SubClassCode ends the
                    ' import through the outer Catch and rolls back that row's transaction.
                    usrcode = CStr(dt.Rows(i)("SubClassCode"))
                    subcls = New SubClass(con, trans)
                    subcls.SubClassCode = usrcode
                End Try


                If dt.Columns.Contains("Description") Then
                    If Not (IsDBNull(dt.Rows(i)("Description"))) Then
                        subcls.Description = CStr(dt.Rows(i)("Description"))

                    End If
                Else
                    If i = 0 Then
                        usersmnotfound.Append("Description,")
                    End If
                End If
                ' ClassId is stored through CStr, so the property takes the code as a string even
                ' if the column holds a number.
                If dt.Columns.Contains("ClassId") Then
                    If Not (IsDBNull(dt.Rows(i)("ClassId"))) Then
                        subcls.ClassId = CStr(dt.Rows(i)("ClassId"))

                    End If
                Else
                    If i = 0 Then
                        usersmnotfound.Append("ClassId,")
                    End If
                End If
                If dt.Columns.Contains("CreationDate") Then
                    If Not (IsDBNull(dt.Rows(i)("CreationDate"))) Then
                        subcls.CreationDate = CDate(dt.Rows(i)("CreationDate"))

                    End If
                Else
                    If i = 0 Then
                        usersmnotfound.Append("CreationDate,")
                    End If
                End If

                ' These column names differ in casing and wording from the price level imports
                ' (CreatedbyUser, ModifiedbyUser), so each import needs its own source schema.
                If dt.Columns.Contains("CreatedbyUser") Then
                    If Not (IsDBNull(dt.Rows(i)("CreatedbyUser"))) Then
                        subcls.CreatedbyUser = CStr(dt.Rows(i)("CreatedbyUser"))

                    End If
                Else
                    If i = 0 Then
                        usersmnotfound.Append("CreatedbyUser,")
                    End If
                End If

                If dt.Columns.Contains("ModifiedDate") Then
                    If Not (IsDBNull(dt.Rows(i)("ModifiedDate"))) Then
                        subcls.ModifiedDate = CDate(dt.Rows(i)("ModifiedDate"))

                    End If
                Else
                    If i = 0 Then
                        usersmnotfound.Append("ModifiedDate,")
                    End If
                End If

                If dt.Columns.Contains("ModifiedbyUser") Then
                    If Not (IsDBNull(dt.Rows(i)("ModifiedbyUser"))) Then
                        subcls.ModifiedbyUser = CStr(dt.Rows(i)("ModifiedbyUser"))

                    End If
                Else
                    If i = 0 Then
                        usersmnotfound.Append("ModifiedbyUser,")
                    End If
                End If

                ' Unlike the header import, IsActive comes from the data. An absent or null value
                ' leaves the loaded value, or the new object's default.
                If dt.Columns.Contains("IsActive") Then
                    If Not (IsDBNull(dt.Rows(i)("IsActive"))) Then
                        subcls.IsActive = CBool(dt.Rows(i)("IsActive"))

                    End If
                Else
                    If i = 0 Then
                        usersmnotfound.Append("IsActive,")
                    End If
                End If

                ' The missing-column report is written inside row 0's transaction, so it is
                ' committed together with that row.
                If i = 0 Then
                    WriteErrorDescription(usersmnotfound, eventlogkey, con, trans, TransDateTime)
                End If
                subcls.Update()


                ' The commit makes this row permanent before the next row starts its own
                ' transaction.
                trans.Commit()
                ' Cleared after the commit so that, if the next BeginTransaction or any later step
                ' throws, the Catch does not try to roll back a transaction that was already
                ' committed.
                trans = Nothing
            Next


            Return True

        Catch ex As Exception

            UpdateErrorDescInSyncErrorLog(con, Nothing, ErrorType.Master, eventlogkey, Util.FormatErrorMessage(ex, ErrorMsgFormat.Detailed), TransDateTime)
            ' Rolls back only the current row's open transaction; all earlier rows stay committed.
            ' The error is logged before this rollback, on con with Nothing as the transaction.
            If Not (trans Is Nothing) Then trans.Rollback()
            XtraMessageBox.Show(Util.FormatErrorMessage(ex, ErrorMsgFormat.Detailed), msgheader, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            Return False

        Finally
            ' trans is ByVal, so clearing it affects only this local copy and leaves the caller's
            ' variable unchanged.
            trans = Nothing
        End Try

    End Function


#End Region

#End Region

End Class


#Region "Struct for calling procedure"


#End Region
