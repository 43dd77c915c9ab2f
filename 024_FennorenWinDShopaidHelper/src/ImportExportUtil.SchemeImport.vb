' Imports scheme header rows and scheme detail rows from DataTables into the database through
' Data4Sql.SchemeHeader and Data4Sql.SchemeDetail objects, with every read and write running on
' the caller's connection and transaction. Header import loads each existing header by SchemeCode,
' or creates a new one when the lookup throws SchemeHeaderNotFoundException, then copies the row's
' columns onto it and saves it. Detail import first deletes all stored detail rows for every
' SchemeCode in the table, then inserts each row as a new record. Both methods build a list of
' missing column names, hand it once to WriteErrorDescription and log failures through
' UpdateErrorDescInSyncErrorLog. Header import rethrows errors, while detail import shows a
' message box and returns False.
Imports Fennoren
Imports Fennoren.Win.Shopaid4Sql
Imports Fennoren.DShopaid
Imports System.Text
Imports System.Runtime.InteropServices
Imports DevExpress.XtraEditors
Imports FarPoint.Win.Spread
Imports System.Data.SqlClient


Partial Public Class ImportExportUtil

    ''' <summary>
    ''' Loads or creates one SchemeHeader per row of dt, copies the row's values onto it and saves
    ''' it. Rows are saved one at a time, so rows before a failing row are already written inside
    ''' trans when the exception reaches the caller. With an empty dt the loop does not run, no
    ''' missing-column report is written and the result is True.
    ''' </summary>
    Private Function SchemeHeaderImport(ByVal dt As DataTable, ByVal Transdate As String, ByVal con As IDbConnection, ByVal trans As IDbTransaction, Optional ByVal TransDateTime As Date = Nothing) As Boolean
        Dim i As Integer
        Dim errdesc As New StringBuilder
        Dim SchemeHeader As Data4Sql.SchemeHeader
        Dim SchemeCode As Integer

        ' The same label tags both the missing-column report and any sync error log entry.
        Dim tableName As String = "SchemeHeader"
        Try

            For i = 0 To dt.Rows.Count - 1

                ' The filter constructor loads the stored header for this code; for example, a
                ' Schemecode of 17 gives the filter "SchemeCode = 17". A non-numeric cell makes
                ' CInt throw before the lookup, and that exception goes to the outer Catch.
                Try
                    SchemeHeader = New Data4Sql.SchemeHeader("SchemeCode = " & CInt(dt.Rows(i).Item("Schemecode")), con, trans, False)
                Catch ex As SchemeHeaderNotFoundException
                    ' Only the not-found exception leads here, so a new record is created with the
                    ' same code. Any other lookup error aborts the whole import.
                    SchemeCode = dt.Rows(i).Item("Schemecode")
                    SchemeHeader = New Data4Sql.SchemeHeader(con, trans)
                    SchemeHeader.SchemeCode = SchemeCode
                End Try

                ' Each column below is handled the same way. A present, non-null value overwrites
                ' the property. A DBNull keeps the stored value, or the new object's default. An
                ' absent column is noted only while i is 0, because every row shares the same
                ' columns, so each missing name is listed once. For example, a table without
                ' SchemeValue and FreeType gives "SchemeValue,FreeType,".
                If dt.Columns.Contains("SchemeType") Then
                    If Not IsDBNull(dt.Rows(i).Item("SchemeType")) Then SchemeHeader.SchemeType = dt.Rows(i).Item("SchemeType")
                Else
                    If i = 0 Then errdesc.Append("SchemeType,")
                End If

                If dt.Columns.Contains("SchemeValue") Then
                    If Not IsDBNull(dt.Rows(i).Item("SchemeValue")) Then SchemeHeader.SchemeValue = dt.Rows(i).Item("SchemeValue")
                Else
                    If i = 0 Then errdesc.Append("SchemeValue,")
                End If

                If dt.Columns.Contains("MasterType") Then
                    If Not IsDBNull(dt.Rows(i).Item("MasterType")) Then SchemeHeader.MasterType = dt.Rows(i).Item("MasterType")
                Else
                    If i = 0 Then errdesc.Append("MasterType,")
                End If

                If dt.Columns.Contains("MasterCode") Then
                    If Not IsDBNull(dt.Rows(i).Item("MasterCode")) Then SchemeHeader.MasterCode = dt.Rows(i).Item("MasterCode")
                Else
                    If i = 0 Then errdesc.Append("MasterCode,")
                End If

                If dt.Columns.Contains("OrderType") Then
                    If Not IsDBNull(dt.Rows(i).Item("OrderType")) Then SchemeHeader.OrderType = dt.Rows(i).Item("OrderType")
                Else
                    If i = 0 Then errdesc.Append("OrderType,")
                End If

                If dt.Columns.Contains("OrderProductCount") Then
                    If Not IsDBNull(dt.Rows(i).Item("OrderProductCount")) Then SchemeHeader.OrderProductCount = dt.Rows(i).Item("OrderProductCount")
                Else
                    If i = 0 Then errdesc.Append("OrderProductCount,")
                End If

                If dt.Columns.Contains("OrderMRPMode") Then
                    If Not IsDBNull(dt.Rows(i).Item("OrderMRPMode")) Then SchemeHeader.OrderMRPMode = dt.Rows(i).Item("OrderMRPMode")
                Else
                    If i = 0 Then errdesc.Append("OrderMRPMode,")
                End If

                If dt.Columns.Contains("FromMRP") Then
                    If Not IsDBNull(dt.Rows(i).Item("FromMRP")) Then SchemeHeader.FromMRP = dt.Rows(i).Item("FromMRP")
                Else
                    If i = 0 Then errdesc.Append("FromMRP,")
                End If

                If dt.Columns.Contains("ToMRP") Then
                    If Not IsDBNull(dt.Rows(i).Item("ToMRP")) Then SchemeHeader.ToMRP = dt.Rows(i).Item("ToMRP")
                Else
                    If i = 0 Then errdesc.Append("ToMRP,")
                End If

                If dt.Columns.Contains("FreeType") Then
                    If Not IsDBNull(dt.Rows(i).Item("FreeType")) Then SchemeHeader.FreeType = dt.Rows(i).Item("FreeType")
                Else
                    If i = 0 Then errdesc.Append("FreeType,")
                End If

                If dt.Columns.Contains("FreeProductCount") Then
                    If Not IsDBNull(dt.Rows(i).Item("FreeProductCount")) Then SchemeHeader.FreeProductCount = dt.Rows(i).Item("FreeProductCount")
                Else
                    If i = 0 Then errdesc.Append("FreeProductCount,")
                End If

                If dt.Columns.Contains("SchemeValidity") Then
                    If Not IsDBNull(dt.Rows(i).Item("SchemeValidity")) Then SchemeHeader.SchemeValidity = dt.Rows(i).Item("SchemeValidity")
                Else
                    If i = 0 Then errdesc.Append("SchemeValidity,")
                End If

                If dt.Columns.Contains("SchemeMessage") Then
                    If Not IsDBNull(dt.Rows(i).Item("SchemeMessage")) Then SchemeHeader.SchemeMessage = dt.Rows(i).Item("SchemeMessage")
                Else
                    If i = 0 Then errdesc.Append("SchemeMessage,")
                End If

                ' DateSerial rebuilds the date from year, month and day only, so any time of day
                ' is dropped. For example, a value at 14:30 is stored as midnight of the same day.
                If dt.Columns.Contains("FromDate") Then
                    If Not IsDBNull(dt.Rows(i).Item("FromDate")) Then SchemeHeader.FromDate = DateSerial(CDate(dt.Rows(i).Item("FromDate")).Year, CDate(dt.Rows(i).Item("FromDate")).Month, CDate(dt.Rows(i).Item("FromDate")).Day)
                Else
                    If i = 0 Then errdesc.Append("FromDate,")
                End If

                If dt.Columns.Contains("ToDate") Then
                    If Not IsDBNull(dt.Rows(i).Item("ToDate")) Then SchemeHeader.ToDate = DateSerial(CDate(dt.Rows(i).Item("ToDate")).Year, CDate(dt.Rows(i).Item("ToDate")).Month, CDate(dt.Rows(i).Item("ToDate")).Day)
                Else
                    If i = 0 Then errdesc.Append("ToDate,")
                End If

                If dt.Columns.Contains("MainProductCode") Then
                    If Not IsDBNull(dt.Rows(i).Item("MainProductCode")) Then SchemeHeader.MainProductCode = dt.Rows(i).Item("MainProductCode")
                Else
                    If i = 0 Then errdesc.Append("MainProductCode,")
                End If

                ' The audit dates are copied as given, keeping any time part, unlike FromDate and
                ' ToDate above.
                If dt.Columns.Contains("CreationDate") Then
                    If Not IsDBNull(dt.Rows(i).Item("CreationDate")) Then SchemeHeader.CreationDate = dt.Rows(i).Item("CreationDate")
                Else
                    If i = 0 Then errdesc.Append("CreationDate,")
                End If

                If dt.Columns.Contains("ModifiedDate") Then
                    If Not IsDBNull(dt.Rows(i).Item("ModifiedDate")) Then SchemeHeader.ModifiedDate = dt.Rows(i).Item("ModifiedDate")
                Else
                    If i = 0 Then errdesc.Append("ModifiedDate,")
                End If

                If dt.Columns.Contains("CreatedbyUser") Then
                    If Not IsDBNull(dt.Rows(i).Item("CreatedbyUser")) Then SchemeHeader.CreatedbyUser = dt.Rows(i).Item("CreatedbyUser")
                Else
                    If i = 0 Then errdesc.Append("CreatedbyUser,")
                End If

                If dt.Columns.Contains("ModifiedbyUser") Then
                    If Not IsDBNull(dt.Rows(i).Item("ModifiedbyUser")) Then SchemeHeader.ModifiedbyUser = dt.Rows(i).Item("ModifiedbyUser")
                Else
                    If i = 0 Then errdesc.Append("ModifiedbyUser,")
                End If

                If dt.Columns.Contains("IsDeleted") Then
                    If Not IsDBNull(dt.Rows(i).Item("IsDeleted")) Then SchemeHeader.IsDeleted = dt.Rows(i).Item("IsDeleted")
                Else
                    If i = 0 Then errdesc.Append("IsDeleted,")
                End If

                If dt.Columns.Contains("DepartmentCode") Then
                    If Not IsDBNull(dt.Rows(i).Item("DepartmentCode")) Then SchemeHeader.DepartmentCode = dt.Rows(i).Item("DepartmentCode")
                Else
                    If i = 0 Then errdesc.Append("DepartmentCode,")
                End If

                If dt.Columns.Contains("ClassCode") Then
                    If Not IsDBNull(dt.Rows(i).Item("ClassCode")) Then SchemeHeader.ClassCode = dt.Rows(i).Item("ClassCode")
                Else
                    If i = 0 Then errdesc.Append("ClassCode,")
                End If

                ' The missing-column list is complete once the first row has been checked, so it
                ' is written once for the whole table, before the first save.
                If i = 0 Then WriteErrorDescription(errdesc, tableName, con, trans, TransDateTime)
                ' Saves this header through con and trans before the next row is read.
                SchemeHeader.Update()

            Next
            Return True
        Catch ex As System.Exception
            ' The detailed message is logged under ErrorType.Master, and the exception is then
            ' passed on to the caller.
            UpdateErrorDescInSyncErrorLog(con, Nothing, ImportExportUtil.ErrorType.Master, tableName, Util.FormatErrorMessage(ex, ErrorMsgFormat.Detailed), TransDateTime)
            Throw (ex)
        End Try

    End Function

    ''' <summary>
    ''' Replaces the stored detail rows of every scheme in dt with the rows in dt. Unlike header
    ''' import, errors are not rethrown. They are logged, shown to the user, and reported only as a
    ''' False result, so callers must check the return value. A table without a Schemecode column
    ''' fails on the first row and returns False.
    ''' </summary>
    Private Function SchemeDetailImport(ByVal dt As DataTable, ByVal Transdate As String, ByVal con As IDbConnection, ByVal trans As IDbTransaction, Optional ByVal TransDateTime As Date = Nothing) As Boolean
        Dim i As Integer
        Dim errdesc As New StringBuilder
        Dim SchemeDetail As Data4Sql.SchemeDetail
        Dim SchemeCode As Integer
        Dim Success As Boolean

        Dim tableName As String = "SchemeDetail"

        Try

            ' All deletes run in a separate pass before any insert, so several detail rows that
            ' share a SchemeCode all survive. If the deletes ran inside the insert loop, the
            ' second row of a scheme would remove the first row just inserted. For example, codes
            ' 5, 5, 8 delete scheme 5 twice (the second delete removes nothing) and scheme 8 once,
            ' then insert three rows. Schemes not named in dt keep their detail rows.
            For i = 0 To dt.Rows.Count - 1
                Util.Delete("SchemeDetail", con, trans, "SchemeCode = " & CInt(dt.Rows(i).Item("Schemecode")))
            Next

            For i = 0 To dt.Rows.Count - 1

                SchemeCode = dt.Rows(i).Item("Schemecode")
                ' A fresh object is used for every row with no lookup, because the pass above has
                ' already removed that scheme's old rows.
                SchemeDetail = New Data4Sql.SchemeDetail(con, trans)
                SchemeDetail.SchemeCode = SchemeCode

                ' Uses the same column handling as header import. A DBNull leaves the new object's
                ' default value, and an absent column is listed only while i is 0.
                If dt.Columns.Contains("FreeTag") Then
                    If Not IsDBNull(dt.Rows(i).Item("FreeTag")) Then SchemeDetail.FreeTag = dt.Rows(i).Item("FreeTag")
                Else
                    If i = 0 Then errdesc.Append("FreeTag,")
                End If

                If dt.Columns.Contains("MasterType") Then
                    If Not IsDBNull(dt.Rows(i).Item("MasterType")) Then SchemeDetail.MasterType = dt.Rows(i).Item("MasterType")
                Else
                    If i = 0 Then errdesc.Append("MasterType,")
                End If

                If dt.Columns.Contains("MasterCode") Then
                    If Not IsDBNull(dt.Rows(i).Item("MasterCode")) Then SchemeDetail.MasterCode = dt.Rows(i).Item("MasterCode")
                Else
                    If i = 0 Then errdesc.Append("MasterCode,")
                End If

                If dt.Columns.Contains("ProductCode") Then
                    If Not IsDBNull(dt.Rows(i).Item("ProductCode")) Then SchemeDetail.ProductCode = dt.Rows(i).Item("ProductCode")
                Else
                    If i = 0 Then errdesc.Append("ProductCode,")
                End If

                If dt.Columns.Contains("Quantity") Then
                    If Not IsDBNull(dt.Rows(i).Item("Quantity")) Then SchemeDetail.Quantity = dt.Rows(i).Item("Quantity")
                Else
                    If i = 0 Then errdesc.Append("Quantity,")
                End If

                If dt.Columns.Contains("PercentageOff") Then
                    If Not IsDBNull(dt.Rows(i).Item("PercentageOff")) Then SchemeDetail.PercentageOff = dt.Rows(i).Item("PercentageOff")
                Else
                    If i = 0 Then errdesc.Append("PercentageOff,")
                End If

                If dt.Columns.Contains("ValueOff") Then
                    If Not IsDBNull(dt.Rows(i).Item("ValueOff")) Then SchemeDetail.ValueOff = dt.Rows(i).Item("ValueOff")
                Else
                    If i = 0 Then errdesc.Append("ValueOff,")
                End If

                If dt.Columns.Contains("FreeMRPMode") Then
                    If Not IsDBNull(dt.Rows(i).Item("FreeMRPMode")) Then SchemeDetail.FreeMRPMode = dt.Rows(i).Item("FreeMRPMode")
                Else
                    If i = 0 Then errdesc.Append("FreeMRPMode,")
                End If

                If dt.Columns.Contains("FromMRP") Then
                    If Not IsDBNull(dt.Rows(i).Item("FromMRP")) Then SchemeDetail.FromMRP = dt.Rows(i).Item("FromMRP")
                Else
                    If i = 0 Then errdesc.Append("FromMRP,")
                End If

                If dt.Columns.Contains("TOMRP") Then
                    If Not IsDBNull(dt.Rows(i).Item("TOMRP")) Then SchemeDetail.TOMRP = dt.Rows(i).Item("TOMRP")
                Else
                    If i = 0 Then errdesc.Append("TOMRP,")
                End If

                If dt.Columns.Contains("SchemeValidity") Then
                    If Not IsDBNull(dt.Rows(i).Item("SchemeValidity")) Then SchemeDetail.SchemeValidity = dt.Rows(i).Item("SchemeValidity")
                Else
                    If i = 0 Then errdesc.Append("SchemeValidity,")
                End If

                If dt.Columns.Contains("IsDeleted") Then
                    If Not IsDBNull(dt.Rows(i).Item("IsDeleted")) Then SchemeDetail.IsDeleted = dt.Rows(i).Item("IsDeleted")
                Else
                    If i = 0 Then errdesc.Append("IsDeleted,")
                End If

                If dt.Columns.Contains("FreeQuantity") Then
                    If Not IsDBNull(dt.Rows(i).Item("FreeQuantity")) Then SchemeDetail.FreeQuantity = dt.Rows(i).Item("FreeQuantity")
                Else
                    If i = 0 Then errdesc.Append("FreeQuantity,")
                End If

                If dt.Columns.Contains("DepartmentCode") Then
                    If Not IsDBNull(dt.Rows(i).Item("DepartmentCode")) Then SchemeDetail.DepartmentCode = dt.Rows(i).Item("DepartmentCode")
                Else
                    If i = 0 Then errdesc.Append("DepartmentCode,")
                End If

                If dt.Columns.Contains("ClassCode") Then
                    If Not IsDBNull(dt.Rows(i).Item("ClassCode")) Then SchemeDetail.ClassCode = dt.Rows(i).Item("ClassCode")
                Else
                    If i = 0 Then errdesc.Append("ClassCode,")
                End If

                ' The report is written once for the table, after the first row's columns have
                ' been checked.
                If i = 0 Then WriteErrorDescription(errdesc, tableName, con, trans, TransDateTime)
                ' Saves the new detail row inside trans. If a later row fails, the deletes and
                ' earlier inserts stay in the transaction for the caller to commit or roll back.
                SchemeDetail.Update()
            Next
            ' Success is set only after every row has been saved.
            Success = True
        Catch ex As Exception
            ' Logs the failure under ErrorType.Master and then shows the same detailed message in
            ' a dialog captioned with msgheader.
            UpdateErrorDescInSyncErrorLog(con, Nothing, ImportExportUtil.ErrorType.Master, tableName, Util.FormatErrorMessage(ex, ErrorMsgFormat.Detailed), TransDateTime)
            XtraMessageBox.Show(Util.FormatErrorMessage(ex, ErrorMsgFormat.Detailed), msgheader, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            Success = False
        End Try

        Return Success

    End Function

End Class
