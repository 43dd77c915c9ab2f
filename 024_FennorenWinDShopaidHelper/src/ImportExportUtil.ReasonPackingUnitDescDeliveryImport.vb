' Copies master rows for reasons, packing, unit descriptions and delivery types from a DataTable
' into Data4Sql entities, all on the caller's connection and transaction. For each row the key
' column builds a filter string, and the entity constructor loads the matching record; a
' type-specific NotFound exception switches to a new entity with only the key set. Each expected
' column that is present and not DBNull is then copied, and Update is called once per row. The
' first three functions list absent columns while reading row 0 and report them once through
' WriteErrorDescription before that row's Update. Any other exception stops the loop, shows a
' message box and returns False; only the Reason and Packing versions also roll back the
' transaction.
Imports DevExpress.XtraEditors
Imports Fennoren.DShopaid
Imports Fennoren.DShopaid.Data4Sql
Imports System.Text
Imports System.Data.SqlClient

Partial Public Class ImportExportUtil

#Region " ========================================== Private Import Functions ========================================== "


    ''' <summary>
    ''' Imports the Data into The Reason Table 
    ''' </summary>
    ''' <param name="dt">Data to be Upadted</param>
    ''' <param name="con">Connection Object</param>
    ''' <param name="trans">Transaction Object</param>
    ''' <returns>Returns true if Successful otherwise false 
    ''' </returns>
    ''' 
    Private Function ReasonImport(ByVal dt As DataTable, ByVal Transdate As String, ByVal con As IDbConnection, ByVal trans As IDbTransaction, Optional ByVal TransDateTime As DateTime = Nothing) As Boolean
        ' Gathers comma-terminated names of expected columns that dt lacks. It is appended to only
        ' while i = 0, because every row shares the same columns. For example, a table without
        ' LockBatch and isActive yields "LockBatch,isActive,".
        Dim msg As New StringBuilder
        Dim r As Data4Sql.Reason
        ' Used both as the table name in the missing-column report and as the table name in the
        ' sync error log.
        Dim Msgtablename As String = "Reason"
        Try
            ' With zero rows the loop body never runs. WriteErrorDescription is then not called,
            ' and the function returns True.
            For i As Integer = 0 To dt.Rows.Count - 1
                ' The filter form of the constructor loads the existing record for this
                ' ReasonCode. Single quotes are doubled so the code stays a valid literal: O'Neil
                ' becomes 'O''Neil'. Only ReasonNotFoundException is caught here; any other
                ' failure reaches the outer Catch and ends the whole import.
                Try
                    'reading Insert or update flag.
                    r = New Data4Sql.Reason("ReasonCode = '" & Replace(dt.Rows(i).Item("ReasonCode").ToString(), "'", "''") & "'", con, trans, False)
                Catch ex As ReasonNotFoundException
                    ' The new entity gets the same con and trans so its Update runs in the
                    ' caller's transaction. The key is assigned from the raw cell, not from the
                    ' escaped filter text.
                    r = New Reason(con, trans)
                    r.ReasonCode = dt.Rows(i).Item("ReasonCode")
                End Try

                ' Every column block follows the same rule. A present, non-null value overwrites
                ' the field. DBNull leaves the loaded value (or the new entity's default)
                ' untouched, so a null in the import never clears existing data. A missing column
                ' is only recorded, and only on row 0.
                If dt.Columns.Contains("LockBatch") Then
                    If Not IsDBNull(dt.Rows(i).Item("LockBatch")) Then r.LockBatch = dt.Rows(i).Item("LockBatch")
                ElseIf i = 0 Then : msg.Append("LockBatch,") : End If

                ' Each field is assigned from the cell as an Object, so a value that cannot
                ' convert to the property's type throws and aborts the import at this row.
                If dt.Columns.Contains("CreationDate") Then
                    If Not IsDBNull(dt.Rows(i).Item("CreationDate")) Then r.CreationDate = dt.Rows(i).Item("CreationDate")
                ElseIf i = 0 Then : msg.Append("CreationDate,") : End If

                If dt.Columns.Contains("ModifiedDate") Then
                    If Not IsDBNull(dt.Rows(i).Item("ModifiedDate")) Then r.ModifiedDate = dt.Rows(i).Item("ModifiedDate")
                ElseIf i = 0 Then : msg.Append("ModifiedDate,") : End If

                If dt.Columns.Contains("CreatedbyUser") Then
                    If Not IsDBNull(dt.Rows(i).Item("CreatedbyUser")) Then r.CreatedbyUser = dt.Rows(i).Item("CreatedbyUser")
                ElseIf i = 0 Then : msg.Append("CreatedbyUser,") : End If

                If dt.Columns.Contains("ModifiedbyUser") Then
                    If Not IsDBNull(dt.Rows(i).Item("ModifiedbyUser")) Then r.ModifiedbyUser = dt.Rows(i).Item("ModifiedbyUser")
                ElseIf i = 0 Then : msg.Append("ModifiedbyUser,") : End If

                If dt.Columns.Contains("isActive") Then
                    If Not IsDBNull(dt.Rows(i).Item("isActive")) Then r.isActive = dt.Rows(i).Item("isActive")
                ElseIf i = 0 Then : msg.Append("isActive,") : End If

                'Check for Errors
                If i = 0 Then : WriteErrorDescription(msg, Msgtablename, con, trans, TransDateTime) : End If
                ' On row 0 the missing-column report has already been written by this point,
                ' because every column check above ran first. If Update throws, the rows handled
                ' before it remain written within trans unless the Catch below rolls them back.
                r.Update()
            Next
            ' Reached only after every row has passed through Update without an exception.
            ReasonImport = True
        Catch ex As Exception
            ' Logged with Nothing for the transaction argument, before the rollback. The detailed
            ' message text is the same one shown to the user below.
            UpdateErrorDescInSyncErrorLog(con, Nothing, ErrorType.Master, Msgtablename, FormatErrorMessage(ex, ErrorMsgFormat.Detailed), TransDateTime)
            ' Rollback discards everything done in trans so far, including earlier rows of this
            ' import and any work the caller did in the same transaction.
            If Not trans Is Nothing Then trans.Rollback()
            ' The modal message box blocks until the user dismisses it, then the function returns
            ' False.
            XtraMessageBox.Show("Error In Master Import - " & FormatErrorMessage(ex, ErrorMsgFormat.Detailed), msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
            ReasonImport = False
        End Try
    End Function

    ''' <summary>
    ''' Imports the Data into The Packing Table 
    ''' </summary>
    ''' <param name="dt">Data to be Upadted</param>
    ''' <param name="con">Connection Object</param>
    ''' <param name="trans">Transaction Object</param>
    ''' <returns>Returns true if Successful otherwise false 
    ''' </returns>
    ''' 
    Private Function PackingImport(ByVal dt As DataTable, ByVal Transdate As String, ByVal con As IDbConnection, ByVal trans As IDbTransaction, Optional ByVal TransDateTime As DateTime = Nothing) As Boolean
        ' Same upsert loop as ReasonImport, keyed on PackingCode, with PackingName and OldCode
        ' among the optional columns.
        Dim msg As New StringBuilder
        Dim r As Data4Sql.Packing
        Dim Msgtablename As String = "Packing"
        Try
            For i As Integer = 0 To dt.Rows.Count - 1
                ' Quotes are doubled in PackingCode for the filter. Only PackingNotFoundException
                ' leads to a new record; other errors abort the import.
                Try
                    'reading Insert or update flag.
                    r = New Data4Sql.Packing("PackingCode = '" & Replace(dt.Rows(i).Item("PackingCode").ToString(), "'", "''") & "'", con, trans, False)
                Catch ex As PackingNotFoundException
                    ' A new record carries only the key plus whatever the column checks below fill
                    ' in before Update.
                    r = New Packing(con, trans)
                    r.PackingCode = dt.Rows(i).Item("PackingCode")
                End Try

                ' Absence of PackingName is reported like the other columns, so a sheet with only
                ' codes still imports but is logged as incomplete.
                If dt.Columns.Contains("PackingName") Then
                    If Not IsDBNull(dt.Rows(i).Item("PackingName")) Then r.PackingName = dt.Rows(i).Item("PackingName")
                ElseIf i = 0 Then : msg.Append("PackingName,") : End If

                If dt.Columns.Contains("CreationDate") Then
                    If Not IsDBNull(dt.Rows(i).Item("CreationDate")) Then r.CreationDate = dt.Rows(i).Item("CreationDate")
                ElseIf i = 0 Then : msg.Append("CreationDate,") : End If

                If dt.Columns.Contains("ModifiedDate") Then
                    If Not IsDBNull(dt.Rows(i).Item("ModifiedDate")) Then r.ModifiedDate = dt.Rows(i).Item("ModifiedDate")
                ElseIf i = 0 Then : msg.Append("ModifiedDate,") : End If

                If dt.Columns.Contains("CreatedbyUser") Then
                    If Not IsDBNull(dt.Rows(i).Item("CreatedbyUser")) Then r.CreatedbyUser = dt.Rows(i).Item("CreatedbyUser")
                ElseIf i = 0 Then : msg.Append("CreatedbyUser,") : End If

                If dt.Columns.Contains("ModifiedbyUser") Then
                    If Not IsDBNull(dt.Rows(i).Item("ModifiedbyUser")) Then r.ModifiedbyUser = dt.Rows(i).Item("ModifiedbyUser")
                ElseIf i = 0 Then : msg.Append("ModifiedbyUser,") : End If

                If dt.Columns.Contains("isActive") Then
                    If Not IsDBNull(dt.Rows(i).Item("isActive")) Then r.isActive = dt.Rows(i).Item("isActive")
                ElseIf i = 0 Then : msg.Append("isActive,") : End If

                ' OldCode is copied as given, with no lookup against existing codes.
                If dt.Columns.Contains("OldCode") Then
                    If Not IsDBNull(dt.Rows(i).Item("OldCode")) Then r.OldCode = dt.Rows(i).Item("OldCode")
                ElseIf i = 0 Then : msg.Append("OldCode,") : End If

                'Check for Errors
                If i = 0 Then : WriteErrorDescription(msg, Msgtablename, con, trans, TransDateTime) : End If
                ' One Update per row in dt order. A duplicate PackingCode later in the table
                ' reloads the record written earlier, so the later row's non-null values win.
                r.Update()
            Next
            PackingImport = True
        Catch ex As Exception
            ' Error handling is the same as in ReasonImport: log first, then roll back, then show
            ' the message.
            UpdateErrorDescInSyncErrorLog(con, Nothing, ErrorType.Master, Msgtablename, FormatErrorMessage(ex, ErrorMsgFormat.Detailed), TransDateTime)
            If Not trans Is Nothing Then trans.Rollback()
            XtraMessageBox.Show("Error In Master Import - " & FormatErrorMessage(ex, ErrorMsgFormat.Detailed), msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
            PackingImport = False
        End Try
    End Function


    ''' <summary>
    ''' Imports the Data into The UnitDescription Table 
    ''' </summary>
    ''' <param name="dt">Data to be Upadted</param>
    ''' <param name="con">Connection Object</param>
    ''' <param name="trans">Transaction Object</param>
    ''' <returns>Returns true if Successful otherwise false 
    ''' </returns>
    ''' 
    Private Function UnitDescImport(ByVal dt As DataTable, ByVal Transdate As String, ByVal con As IDbConnection, ByVal trans As IDbTransaction, Optional ByVal TransDateTime As DateTime = Nothing) As Boolean
        ' Same pattern, keyed on Unitcode. The column names are matched exactly as written here:
        ' Unitcode and Unitdescription.
        Dim msg As New StringBuilder
        Dim r As Data4Sql.UnitDescription
        Dim Msgtablename As String = "UnitDescription"
        Try
            For i As Integer = 0 To dt.Rows.Count - 1
                ' The escaped Unitcode selects the existing unit. UnitDescriptionNotFoundException
                ' means the code is new.
                Try
                    'reading Insert or update flag.
                    r = New Data4Sql.UnitDescription("Unitcode = '" & Replace(dt.Rows(i).Item("Unitcode").ToString(), "'", "''") & "'", con, trans, False)
                Catch ex As UnitDescriptionNotFoundException
                    ' The new UnitDescription shares con and trans with the lookup so its later
                    ' Update joins the same transaction.
                    r = New UnitDescription(con, trans)
                    r.Unitcode = dt.Rows(i).Item("Unitcode")
                End Try

                ' The column checks run in a different order than in PackingImport, so the
                ' missing-column list on row 0 comes out in this order.
                If dt.Columns.Contains("Unitdescription") Then
                    If Not IsDBNull(dt.Rows(i).Item("Unitdescription")) Then r.Unitdescription = dt.Rows(i).Item("Unitdescription")
                ElseIf i = 0 Then : msg.Append("Unitdescription,") : End If

                If dt.Columns.Contains("CreationDate") Then
                    If Not IsDBNull(dt.Rows(i).Item("CreationDate")) Then r.CreationDate = dt.Rows(i).Item("CreationDate")
                ElseIf i = 0 Then : msg.Append("CreationDate,") : End If

                If dt.Columns.Contains("CreatedbyUser") Then
                    If Not IsDBNull(dt.Rows(i).Item("CreatedbyUser")) Then r.CreatedbyUser = dt.Rows(i).Item("CreatedbyUser")
                ElseIf i = 0 Then : msg.Append("CreatedbyUser,") : End If

                If dt.Columns.Contains("ModifiedDate") Then
                    If Not IsDBNull(dt.Rows(i).Item("ModifiedDate")) Then r.ModifiedDate = dt.Rows(i).Item("ModifiedDate")
                ElseIf i = 0 Then : msg.Append("ModifiedDate,") : End If

                If dt.Columns.Contains("ModifiedbyUser") Then
                    If Not IsDBNull(dt.Rows(i).Item("ModifiedbyUser")) Then r.ModifiedbyUser = dt.Rows(i).Item("ModifiedbyUser")
                ElseIf i = 0 Then : msg.Append("ModifiedbyUser,") : End If

                If dt.Columns.Contains("isActive") Then
                    If Not IsDBNull(dt.Rows(i).Item("isActive")) Then r.isActive = dt.Rows(i).Item("isActive")
                ElseIf i = 0 Then : msg.Append("isActive,") : End If

                If dt.Columns.Contains("OldCode") Then
                    If Not IsDBNull(dt.Rows(i).Item("OldCode")) Then r.OldCode = dt.Rows(i).Item("OldCode")
                ElseIf i = 0 Then : msg.Append("OldCode,") : End If

                'Check for Errors
                If i = 0 Then : WriteErrorDescription(msg, Msgtablename, con, trans, TransDateTime) : End If
                ' A failure here aborts the remaining rows of this import.
                r.Update()
            Next
            UnitDescImport = True
        Catch ex As Exception
            ' The error is logged to the sync error log the same way as in the other imports.
            UpdateErrorDescInSyncErrorLog(con, Nothing, ErrorType.Master, Msgtablename, FormatErrorMessage(ex, ErrorMsgFormat.Detailed), TransDateTime)
            ' No Rollback is called in this Catch, so the state of trans is left to the caller.
            ' The message also lacks the "Error In Master Import" prefix used above.
            XtraMessageBox.Show(FormatErrorMessage(ex, ErrorMsgFormat.Detailed), msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
            UnitDescImport = False
        End Try
    End Function


    ''' <summary>
    ''' Imports the Data into The DeliveryType Table 
    ''' </summary>
    ''' <param name="dt">Data to be Upadted</param>
    ''' <param name="con">Connection Object</param>
    ''' <param name="trans">Transaction Object</param>
    ''' <returns>Returns true if Successful otherwise false 
    ''' </returns>
    ''' 

    Private Function DeliveryImport(ByVal dt As DataTable, ByVal Transdate As String, ByVal con As IDbConnection, ByVal trans As IDbTransaction) As Boolean
        ' Upserts delivery types keyed on DeliveryCode. It has no msg and no TransDateTime, so
        ' absent columns are skipped silently and nothing is reported for them.
        Dim dmy As DeliveryType
        Try
            For i As Integer = 0 To dt.Rows.Count - 1
                ' The escaped DeliveryCode loads the existing type. Only
                ' DeliveryTypeNotFoundException leads to a new entity.
                Try
                    'reading Insert or update flag.
                    dmy = New Data4Sql.DeliveryType("DeliveryCode = '" & Replace(dt.Rows(i).Item("DeliveryCode").ToString(), "'", "''") & "'", con, trans, False)
                Catch ex As DeliveryTypeNotFoundException
                    ' A new entity is built on the caller's con and trans, and only its key is set
                    ' before the column checks.
                    dmy = New DeliveryType(con, trans)
                    dmy.DeliveryCode = dt.Rows(i).Item("DeliveryCode")
                End Try
                ' Each optional column overwrites the field only when it is present and non-null,
                ' as in the other imports, but without recording missing columns.
                If dt.Columns.Contains("DeliveryName") Then
                    If Not IsDBNull(dt.Rows(i).Item("DeliveryName")) Then dmy.DeliveryName = dt.Rows(i).Item("DeliveryName")
                End If

                If dt.Columns.Contains("RateCategory") Then
                    If Not IsDBNull(dt.Rows(i).Item("RateCategory")) Then dmy.RateCategory = dt.Rows(i).Item("RateCategory")
                End If

                If dt.Columns.Contains("RateType") Then
                    If Not IsDBNull(dt.Rows(i).Item("RateType")) Then dmy.RateType = dt.Rows(i).Item("RateType")
                End If

                If dt.Columns.Contains("isActive") Then
                    If Not IsDBNull(dt.Rows(i).Item("isActive")) Then dmy.isActive = dt.Rows(i).Item("isActive")
                End If

                If dt.Columns.Contains("CreationDate") Then
                    If Not IsDBNull(dt.Rows(i).Item("CreationDate")) Then dmy.CreationDate = dt.Rows(i).Item("CreationDate")
                End If

                If dt.Columns.Contains("ModifiedDate") Then
                    If Not IsDBNull(dt.Rows(i).Item("ModifiedDate")) Then dmy.ModifiedDate = dt.Rows(i).Item("ModifiedDate")
                End If

                If dt.Columns.Contains("CreatedbyUser") Then
                    If Not IsDBNull(dt.Rows(i).Item("CreatedbyUser")) Then dmy.CreatedbyUser = dt.Rows(i).Item("CreatedbyUser")
                End If

                If dt.Columns.Contains("ModifiedbyUser") Then
                    If Not IsDBNull(dt.Rows(i).Item("ModifiedbyUser")) Then dmy.ModifiedbyUser = dt.Rows(i).Item("ModifiedbyUser")
                End If

                If dt.Columns.Contains("TableService") Then
                    If Not IsDBNull(dt.Rows(i).Item("TableService")) Then dmy.TableService = dt.Rows(i).Item("TableService")
                End If

                If dt.Columns.Contains("SalesRepCompulsory") Then
                    If Not IsDBNull(dt.Rows(i).Item("SalesRepCompulsory")) Then dmy.SalesRepCompulsory = dt.Rows(i).Item("SalesRepCompulsory")
                End If

                If dt.Columns.Contains("CustomerCompulsory") Then
                    If Not IsDBNull(dt.Rows(i).Item("CustomerCompulsory")) Then dmy.CustomerCompulsory = dt.Rows(i).Item("CustomerCompulsory")
                End If

                ' OtherCharges, OtherChargeCode, ChargeType and ChargeValue are copied
                ' independently. No check ties a charge code to the OtherCharges setting.
                If dt.Columns.Contains("OtherCharges") Then
                    If Not IsDBNull(dt.Rows(i).Item("OtherCharges")) Then dmy.OtherCharges = dt.Rows(i).Item("OtherCharges")
                End If

                If dt.Columns.Contains("OtherChargeCode") Then
                    If Not IsDBNull(dt.Rows(i).Item("OtherChargeCode")) Then dmy.OtherChargeCode = dt.Rows(i).Item("OtherChargeCode")
                End If

                If dt.Columns.Contains("ChargeType") Then
                    If Not IsDBNull(dt.Rows(i).Item("ChargeType")) Then dmy.ChargeType = dt.Rows(i).Item("ChargeType")
                End If

                If dt.Columns.Contains("ChargeValue") Then
                    If Not IsDBNull(dt.Rows(i).Item("ChargeValue")) Then dmy.ChargeValue = dt.Rows(i).Item("ChargeValue")
                End If

                If dt.Columns.Contains("SettlementType") Then
                    If Not IsDBNull(dt.Rows(i).Item("SettlementType")) Then dmy.SettlementType = dt.Rows(i).Item("SettlementType")
                End If

                ' Update runs once per row. An exception here skips the remaining rows and goes to
                ' the Catch.
                dmy.Update()
            Next
            ' Reached only when every row's Update succeeded. With an empty table it is reached at
            ' once.
            Return True
        Catch ex As Exception
            ' This Catch only shows the detailed message. There is no sync error log entry and no
            ' rollback, and the function returns False.
            XtraMessageBox.Show(FormatErrorMessage(ex, ErrorMsgFormat.Detailed), msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
            DeliveryImport = False
        End Try
    End Function

#End Region

End Class
