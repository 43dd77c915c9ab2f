' Imports rows from a DataTable into two tables: garment types through GarmentType objects, and
' product-location links through SQL text built at run time. Both functions open a new transaction
' on the given connection for each row and commit it before moving on. A failure part-way
' therefore keeps the earlier rows and rolls back only the row in progress. On any exception each
' function writes the formatted error to the sync error log and returns False; otherwise it
' returns True. The link import takes the target's non-identity column list from the database
' catalog and matches those names against the DataTable's columns.
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports System.Text
Imports Microsoft.Win32
Imports Fennoren.win.DShopaid.Maintainence
Imports Fennoren.Win.Shopaid
Imports Fennoren.DShopaid
Imports Fennoren.DShopaid.Data4Sql
Imports Fennoren.Win.Shopaid4Sql
Partial Public Class ImportExportUtil


#Region "Garment Type"
    'Import Garment Type into Sql table 
    Private Function GarmentTypeImport(ByVal dt As DataTable, ByVal Transdate As String, ByVal con As System.Data.IDbConnection, ByVal trans As System.Data.IDbTransaction, Optional ByVal TransDateTime As DateTime = Nothing) As Boolean

        ' Collects the names of expected columns missing from dt, each followed by a comma; it is
        ' only filled while r = 0, so each name appears once.
        Dim sb As New StringBuilder
        ' Labels both the missing-column report and the error log entry.
        Dim TableName As String = "GarmentType"
        Try

            Dim r As Integer = 0
            Dim ag As GarmentType
            For r = 0 To dt.Rows.Count - 1
                ' A fresh transaction per row replaces the trans argument; committing and
                ' resetting it to Nothing at the row's end means the outer Catch only rolls back a
                ' row still open.
                trans = con.BeginTransaction
                Try

                    ' Loads the existing record by a where clause built from Val of the code, so
                    ' "12" gives "GarmentTypeCode=12" and non-numeric text gives 0. If no record
                    ' matches, GarmentTypeNotFoundException sends control to the insert branch;
                    ' any other exception skips to the outer Catch.
                    ag = New GarmentType("GarmentTypeCode=" & Val(dt.Rows(r)("GarmentTypeCode")), con, trans, True)
                    ' Every field follows one rule: copy only when the column exists and the cell
                    ' isn't DBNull, so a null cell leaves the value loaded from the database
                    ' unchanged.
                    If dt.Columns.Contains("GarmentTypeDescription") = True Then

                        If IsDBNull(dt.Rows(r)("GarmentTypeDescription")) = False Then
                            ag.GarmentTypeDescription = dt.Rows(r)("GarmentTypeDescription")
                        End If
                    Else
                        ' Column presence is the same for all rows, so checking row 0 alone
                        ' records each missing name once.
                        If r = 0 Then
                            sb.Append("GarmentTypeDescription,")
                        End If
                    End If
                    If dt.Columns.Contains("Abbreviation") = True Then

                        If IsDBNull(dt.Rows(r)("Abbreviation")) = False Then
                            ag.Abbreviation = dt.Rows(r)("Abbreviation")
                        End If
                    Else
                        If r = 0 Then
                            sb.Append("Abbreviation,")
                        End If
                    End If
                    If dt.Columns.Contains("CreatedOn") = True Then

                        If IsDBNull(dt.Rows(r)("CreatedOn")) = False Then
                            ag.CreationDate = dt.Rows(r)("CreatedOn")
                        End If
                    Else
                        If r = 0 Then
                            sb.Append("CreatedOn,")
                        End If
                    End If
                    If dt.Columns.Contains("CreatedBy") = True Then

                        If IsDBNull(dt.Rows(r)("CreatedBy")) = False Then
                            ag.CreatedbyUser = dt.Rows(r)("CreatedBy")
                        End If
                    Else
                        If r = 0 Then
                            sb.Append("CreatedBy,")
                        End If
                    End If
                    If dt.Columns.Contains("ModifiedOn") = True Then

                        If IsDBNull(dt.Rows(r)("ModifiedOn")) = False Then
                            ag.ModifiedDate = dt.Rows(r)("ModifiedOn")

                        End If
                    Else
                        If r = 0 Then
                            sb.Append("ModifiedOn,")
                        End If
                    End If
                    If dt.Columns.Contains("ModifiedBy") = True Then

                        If IsDBNull(dt.Rows(r)("ModifiedBy")) = False Then
                            ag.ModifiedbyUser = dt.Rows(r)("ModifiedBy")
                        End If
                    Else
                        If r = 0 Then
                            sb.Append("ModifiedBy,")
                        End If
                    End If
                    If dt.Columns.Contains("IsActive") = True Then

                        If IsDBNull(dt.Rows(r)("IsActive")) = False Then
                            ag.isActive = dt.Rows(r)("IsActive")
                        End If
                    Else
                        If r = 0 Then
                            sb.Append("IsActive,")
                        End If
                    End If
                    ' Written once, after all of row 0's field checks have had their chance to
                    ' append to sb.
                    If r = 0 Then
                        WriteErrorDescription(sb, TableName, con, trans, TransDateTime)

                    End If
                    ' Saves the loaded record with the copied fields inside this row's
                    ' transaction.
                    ag.Update()

                Catch ex As Fennoren.DShopaid.GarmentTypeNotFoundException
                    ' Insert branch: a blank GarmentType on the same connection and transaction,
                    ' filled by the same column rules plus the code itself, which the update
                    ' branch leaves alone because the lookup already fixed it.
                    ag = New GarmentType(con, trans)
                    If dt.Columns.Contains("GarmentTypeCode") = True Then
                        If IsDBNull(dt.Rows(r)("GarmentTypeCode")) = False Then
                            ag.GarmentTypeCode = dt.Rows(r)("GarmentTypeCode")
                        End If
                    Else
                        If r = 0 Then
                            sb.Append("GarmentTypeCode,")
                        End If
                    End If
                    If dt.Columns.Contains("GarmentTypeDescription") = True Then
                        If IsDBNull(dt.Rows(r)("GarmentTypeDescription")) = False Then
                            ag.GarmentTypeDescription = dt.Rows(r)("GarmentTypeDescription")
                        End If
                    Else
                        If r = 0 Then
                            sb.Append("GarmentTypeDescription,")
                        End If
                    End If
                    If dt.Columns.Contains("Abbreviation") = True Then
                        If IsDBNull(dt.Rows(r)("Abbreviation")) = False Then
                            ag.Abbreviation = dt.Rows(r)("Abbreviation")
                        End If
                    Else
                        If r = 0 Then
                            sb.Append("Abbreviation,")
                        End If
                    End If
                    If dt.Columns.Contains("CreatedOn") = True Then
                        If IsDBNull(dt.Rows(r)("CreatedOn")) = False Then
                            ag.CreationDate = dt.Rows(r)("CreatedOn")
                        End If
                    Else
                        If r = 0 Then
                            sb.Append("CreatedOn,")
                        End If
                    End If
                    If dt.Columns.Contains("CreatedBy") = True Then
                        If IsDBNull(dt.Rows(r)("CreatedBy")) = False Then
                            ag.CreatedbyUser = dt.Rows(r)("CreatedBy")
                        End If
                    Else
                        If r = 0 Then
                            sb.Append("CreatedBy,")
                        End If
                    End If
                    If dt.Columns.Contains("ModifiedOn") = True Then
                        If IsDBNull(dt.Rows(r)("ModifiedOn")) = False Then
                            ag.ModifiedDate = dt.Rows(r)("ModifiedOn")

                        End If
                    Else
                        If r = 0 Then
                            sb.Append("ModifiedOn,")
                        End If
                    End If
                    If dt.Columns.Contains("ModifiedBy") = True Then
                        If IsDBNull(dt.Rows(r)("ModifiedBy")) = False Then
                            ag.ModifiedbyUser = dt.Rows(r)("ModifiedBy")
                        End If
                    Else
                        If r = 0 Then
                            sb.Append("ModifiedBy,")
                        End If
                    End If
                    If dt.Columns.Contains("IsActive") = True Then
                        If IsDBNull(dt.Rows(r)("IsActive")) = False Then
                            ag.isActive = dt.Rows(r)("IsActive")
                        End If
                    Else
                        If r = 0 Then
                            sb.Append("IsActive,")
                        End If
                    End If
                    ' Only one branch runs per row, so the first-row report comes from whichever
                    ' branch row 0 took.
                    If r = 0 Then
                        WriteErrorDescription(sb, TableName, con, trans, TransDateTime)

                    End If
                    ' Persists the new record; a failure here is not caught by the inner Try and
                    ' reaches the outer Catch.
                    ag.Update()

                End Try
                ' Per-row commit means a later failure doesn't undo rows already imported.
                trans.Commit()
                trans = Nothing
            Next

            Return True
        Catch ex As Exception
            ' Logged without a transaction argument, before the open row is rolled back; returning
            ' False tells the caller the import stopped here.
            UpdateErrorDescInSyncErrorLog(con, Nothing, ErrorType.Master, TableName, Util.FormatErrorMessage(ex, ErrorMsgFormat.Detailed), TransDateTime)
            If Not trans Is Nothing Then trans.Rollback()
            Return False

        End Try

    End Function

#End Region

#Region "Location"

#End Region

#Region "Location Rack"
#End Region

#Region "Customer Group"
#End Region

#Region "Customer Category"
#End Region

#Region "DeliveryType"
#End Region

#Region "Transporter"
#End Region

#Region "Sales Person"

#End Region

#Region "Tax Category"



#End Region


#Region "ProductLocationLInk"

    ''' <summary>
    ''' Upserts rows into productlocationlink keyed by ProductCode, LocationId and RackCode: an
    ''' existing row gets an UPDATE of the supplied columns, otherwise an INSERT of every
    ''' non-identity column.
    ''' </summary>
    Private Function ProductLocationLinkImport(ByVal dt As DataTable, ByVal Transdate As String, ByVal con As System.Data.IDbConnection, ByVal trans As System.Data.IDbTransaction, Optional ByVal TransDateTime As DateTime = Nothing) As Boolean

        Dim Query As String = ""
        Dim sqlField As String = ""
        Dim sqlValue As String = ""
        Dim sqlUpdatecolumn As String = ""
        Dim sqlUpdate As String = ""

        ' Used only as the label in the error log entry.
        Dim TableName As String = "ProductLocMinMaxStock"
        Dim rowIdx As Integer = 0
        Try
            sqlUpdatecolumn = ""
            sqlValue = ""
            sqlUpdate = ""
            sqlField = ""
            sqlField = " Insert into productlocationlink ( "
            sqlUpdate = " Update productlocationlink set "
            sqlUpdatecolumn = ""
            ' Accumulates the non-identity column names of productlocationlink into one
            ' comma-space separated string; coalesce keeps a separator off the first name, and
            ' skipping identity columns keeps the insert from supplying them.
            sqlUpdatecolumn += " declare @str varchar(1000)"
            sqlUpdatecolumn += " SELECT @str= coalesce(@str + ', ', '') + sc.name "
            sqlUpdatecolumn += " FROM sys.tables st INNER JOIN sys.columns sc ON st.object_id = sc.object_id WHERE st.name LIKE 'productlocationlink' and is_identity=0"
            sqlUpdatecolumn += " select @str"
            Dim dsField As New DataSet

            ' Reads the column list through Util.UserCon without a transaction, apart from con and
            ' the row transactions.
            dsField = Util.GetDataSet4Query(sqlUpdatecolumn, Util.UserCon, Nothing)
            Dim arrDs4FieldLink As Object
            If dsField.Tables.Count > 0 Then
                If dsField.Tables(0).Rows.Count > 0 Then
                    ' The same list feeds both the INSERT column list and, split on commas, the
                    ' array that drives the values, so values line up with columns by position.
                    ' Splitting "A, B" gives " B", which is why each name is trimmed before use.
                    sqlField += dsField.Tables(0).Rows(0).Item(0).ToString
                    arrDs4FieldLink = Split(dsField.Tables(0).Rows(0).Item(0), ",")
                End If
            End If
            If UBound(arrDs4FieldLink) >= 0 Then
                Dim Value As String = ""
                Dim ds As New DataSet

                For rowIdx = 0 To dt.Rows.Count - 1

                    trans = con.BeginTransaction
                    Dim m As Integer
                    Dim m2 As Integer
                    Query = ""
                    ' Checks for an existing row by the three keys, each passed through Val so
                    ' they are embedded as numbers.
                    ds = Util.GetDataSet4Query("Select * from productlocationlink where ProductCode =" & Val(dt.Rows(rowIdx)("ProductCode")) & " and LocationId=" & Val(dt.Rows(rowIdx)("LocationId")) & " and RackCode=" & Val(dt.Rows(rowIdx)("RackCode")), con, trans)
                    If ds.Tables.Count > 0 Then
                        If ds.Tables(0).Rows.Count > 0 Then
                            Query = ""
                            Query = sqlUpdate
                            ' Adds col='value', pairs only for columns present in dt with a
                            ' non-null cell. With columns ProductCode, LocationId, RackCode,
                            ' MinStock and MinStock = "5", the text gains ...,MinStock='5', while
                            ' absent or null columns keep their stored values.
                            For m2 = 0 To UBound(arrDs4FieldLink)
                                Value = arrDs4FieldLink(m2).ToString.Trim
                                If dt.Columns.Contains(Value) = True Then
                                    If IsDBNull(dt.Rows(rowIdx)(Value)) = False Then
                                        ' Removes every space and doubles single quotes so an
                                        ' apostrophe stays inside the literal, e.g. "O'Neil A"
                                        ' becomes 'O''NeilA'.
                                        Query += arrDs4FieldLink(m2).ToString.Trim + "='" & Replace(Replace(dt.Rows(rowIdx)(Value), " ", ""), "'", "''") & "',"
                                    End If
                                End If
                            Next
                            If Len(Query) > 0 Then
                                ' Drops the trailing comma left by the last pair.
                                Query = Mid(Query, 1, Len(Query) - 1)
                            End If

                            ' Targets the same row the existence check found, using the same three
                            ' keys.
                            Query += " Where ProductCode=" & Val(dt.Rows(rowIdx)("ProductCode")) & " and Locationid=" & Val(dt.Rows(rowIdx)("Locationid")) & " and RackCode=" & Val(dt.Rows(rowIdx)("RackCode"))

                            Util.ExecuteQryNSP(con, CmdType.Text, ExecuteMode.ExecuteNonQuery, trans, Query, Nothing, Nothing)

                        Else
                            ' Insert branch: each catalog column gets the quoted cell text, or
                            ' Null when the column is absent or DBNull, so the value count always
                            ' equals the column count.
                            Query = ""
                            Query = sqlField + ") values ("
                            For m = 0 To UBound(arrDs4FieldLink)
                                Value = arrDs4FieldLink(m).ToString.Trim
                                If dt.Columns.Contains(Value) = True Then
                                    If IsDBNull(dt.Rows(rowIdx)(Value)) = False Then
                                        Query += "'" & Replace(Replace(dt.Rows(rowIdx)(Value), " ", ""), "'", "''") + "',"
                                    Else
                                        Query += "Null" + ","
                                    End If
                                Else
                                    Query += "Null" + ","
                                End If
                            Next
                            ' Drops the last comma before closing the values list.
                            Query = Mid(Query, 1, Len(Query) - 1)
                            Query += ")"
                            Util.ExecuteQryNSP(con, CmdType.Text, ExecuteMode.ExecuteNonQuery, trans, Query, Nothing, Nothing)
                        End If
                    End If
                    ' Commits even when the lookup returned no table, in which case nothing ran
                    ' for this row.
                    trans.Commit()
                    trans = Nothing
                Next
            End If
            Return True



        Catch ex As Exception
            ' Appends the key values of the row at rowIdx, so the log names the row that failed;
            ' rows committed before it remain.
            UpdateErrorDescInSyncErrorLog(con, Nothing, 1, TableName, Util.FormatErrorMessage(ex, ErrorMsgFormat.Detailed) + " Error : ProductCode " + dt.Rows(rowIdx)("ProductCode").ToString() + " and LocationId=" + dt.Rows(rowIdx)("LocationId").ToString() + " and RackCode=" + dt.Rows(rowIdx)("RackCode").ToString(), TransDateTime)
            If Not trans Is Nothing Then trans.Rollback()
            Return False

        End Try

    End Function


#End Region

#Region "TAx Master"

#End Region

End Class
