' Imports sub-category, store and product order attribute value rows from DataTables into the
' database, with one transaction per row. Each importer walks the rows in order and gets a record
' to fill: sub-categories and stores are found or created, while attribute values are always
' created after the table is cleared. It copies each expected column that exists and is not
' DBNull, then saves and commits. Column names missing from the table are collected while handling
' the first row and passed to WriteErrorDescription once. On any exception the current transaction
' is rolled back, the error is logged and shown, and False is returned; rows committed earlier
' stay committed.
Imports Fennoren.DShopaid
Imports Fennoren.DShopaid.Data4Sql
Imports Fennoren.Win.Shopaid
Imports System.Text
Imports DevExpress.XtraEditors

Partial Public Class ImportExportUtil

#Region "Sub Category Import"
    ''' <summary>
    ''' Upserts one SubCategory per row, keyed by SubCategoryCode. The trans argument is ByVal, so
    ''' the per-row transactions assigned to it never reach the caller's variable.
    ''' </summary>
    Private Function SubCategoryImport(ByVal dt As DataTable, _
                               ByVal Transdate As String, _
                               ByVal con As IDbConnection, _
                               ByVal trans As IDbTransaction, _
                               Optional ByVal TransDateTime As Date = Nothing) As Boolean
        With dt
            Dim i As Integer
            Dim b As New System.Text.StringBuilder
            Dim ErrorTitle As String = "SubCategory"
            Try
                Dim SubCategoryCode As String
                Dim sc As SubCategory
                For i = 0 To dt.Rows.Count - 1
                    ' A fresh transaction per row means a failure on row N rolls back only row N;
                    ' rows 0 to N-1 are already committed.
                    trans = con.BeginTransaction

                    Try
                        ' Loads the existing record matching the code; single quotes are doubled
                        ' so a code such as O'Neil becomes the literal 'O''Neil' in the filter.
                        sc = New SubCategory("SubCategoryCode = '" & dt.Rows(i).Item("SubCategoryCode").ToString().Replace("'", "''") & "'", con, trans, False)
                    Catch snfex As SubCategoryNotFoundException
                        ' Only a not-found exception leads to a new record; any other failure from
                        ' the lookup falls through to the outer handler and ends the import.
                        SubCategoryCode = dt.Rows(i).Item("SubCategoryCode")
                        sc = New SubCategory(con, trans)
                        sc.SubCategoryCode = SubCategoryCode
                    End Try


                    ' Each column follows the same rule: if present and not DBNull it overwrites
                    ' the property; DBNull leaves the loaded value (or the new object's default)
                    ' in place. A missing column is recorded only while i = 0, since every row
                    ' shares the table's columns, so each name appears once.
                    If dt.Columns.Contains("Description") Then
                        If Not IsDBNull(dt.Rows(i).Item("Description")) Then
                            sc.Description = dt.Rows(i).Item("Description")
                        End If
                    Else
                        If i = 0 Then
                            b.Append("Description,")
                        End If
                    End If
                    If dt.Columns.Contains("ParentId") Then
                        If Not IsDBNull(dt.Rows(i).Item("ParentId")) Then
                            sc.ParentId = dt.Rows(i).Item("ParentId")
                        End If
                    Else
                        If i = 0 Then
                            b.Append("ParentId,")
                        End If
                    End If

                    If dt.Columns.Contains("CreationDate") Then
                        If Not IsDBNull(dt.Rows(i).Item("CreationDate")) Then
                            sc.CreationDate = dt.Rows(i).Item("CreationDate")
                        End If
                    Else
                        If i = 0 Then
                            b.Append("CreationDate,")
                        End If
                    End If

                    If dt.Columns.Contains("CreatedbyUser") Then
                        If Not IsDBNull(dt.Rows(i).Item("CreatedbyUser")) Then
                            sc.CreatedbyUser = dt.Rows(i).Item("CreatedbyUser")
                        End If
                    Else
                        If i = 0 Then
                            b.Append("CreatedbyUser,")
                        End If
                    End If

                    If dt.Columns.Contains("ModifiedbyUser") Then
                        If Not IsDBNull(dt.Rows(i).Item("ModifiedbyUser")) Then
                            sc.ModifiedbyUser = dt.Rows(i).Item("ModifiedbyUser")
                        End If
                    Else
                        If i = 0 Then
                            b.Append("ModifiedbyUser,")
                        End If
                    End If

                    If dt.Columns.Contains("ModifiedDate") Then
                        If Not IsDBNull(dt.Rows(i).Item("ModifiedDate")) Then
                            sc.ModifiedDate = dt.Rows(i).Item("ModifiedDate")
                        End If
                    Else
                        If i = 0 Then
                            b.Append("ModifiedDate,")
                        End If
                    End If

                    If dt.Columns.Contains("IsActive") Then
                        If Not IsDBNull(dt.Rows(i).Item("IsActive")) Then
                            sc.IsActive = dt.Rows(i).Item("IsActive")
                        End If
                    Else
                        If i = 0 Then
                            b.Append("IsActive,")
                        End If
                    End If

                    ' Runs once, after the first row's fields are set and inside that row's
                    ' transaction, before its commit. If Description and IsActive are absent, b
                    ' holds "Description,IsActive,"; it is still called when b is empty.
                    If i = 0 Then
                        WriteErrorDescription(b, ErrorTitle, con, trans, TransDateTime)
                    End If
                    ' Save and commit come last so all field assignments of the row land together;
                    ' clearing trans afterwards stops the catch block from rolling back a
                    ' committed transaction.
                    sc.Update()
                    trans.Commit()
                    trans = Nothing
                Next
                ' With zero rows the loop is skipped, WriteErrorDescription is never called, and
                ' the result is still True.
                Return True
            Catch ex As Exception
                ' Logs with no transaction rather than the failing row's transaction, which is
                ' rolled back on the next lines.
                UpdateErrorDescInSyncErrorLog(con, Nothing, ErrorType.Master, ErrorTitle, Util.FormatErrorMessage(ex, ErrorMsgFormat.MessageOnly), TransDateTime)
                ' trans is Nothing once a row commits; if BeginTransaction fails on the very first
                ' row, it still holds whatever the caller passed in, and that is what gets rolled
                ' back.
                If Not trans Is Nothing Then
                    trans.Rollback()
                End If
                ' The error is reported to the user here and False returned, so callers only see
                ' success or failure, not which row failed.
                XtraMessageBox.Show(Util.FormatErrorMessage(ex, ErrorMsgFormat.MessageOnly), msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
            Finally
                ' Clears only the local copy of the ByVal parameter; it has no effect on the
                ' caller's transaction variable.
                trans = Nothing
            End Try
        End With
    End Function
#End Region
#Region "Stores Import"
    ''' <summary>
    ''' Upserts one Store per row, keyed by StoreCode, using the same per-row transaction,
    ''' column-copy and error handling pattern as the sub-category import. It also creates a
    ''' StoreTrans record for each store that did not exist before.
    ''' </summary>
    Private Function StoresImport(ByVal dt As DataTable, _
                                  ByVal Transdate As String, _
                                  ByVal con As IDbConnection, _
                                  ByVal trans As IDbTransaction, _
                                  Optional ByVal TransDateTime As Date = Nothing) As Boolean
        With dt
            Dim i As Integer
            Dim b As New System.Text.StringBuilder
            Dim ErrorTitle As String = "Store"
            Try

                For i = 0 To dt.Rows.Count - 1
                    ' Per-row transaction: a failing row is rolled back alone while earlier stores
                    ' remain saved.
                    trans = con.BeginTransaction
                    Dim StoreCode As String
                    Dim s As Store
                    Try
                        ' Quotes in the code are doubled before being placed in the filter
                        ' literal, as in the sub-category lookup.
                        s = New Store("StoreCode  = '" & dt.Rows(i).Item("StoreCode").ToString().Replace("'", "''") & "'", con, trans, False)
                    Catch snfe As StoreNotFoundException
                        ' New stores get a companion StoreTrans inside the same row transaction,
                        ' saved before the store itself, so a later failure in this row rolls back
                        ' both.
                        StoreCode = dt.Rows(i).Item("StoreCode")
                        s = New Store(con, trans)
                        s.StoreCode = StoreCode
                        Dim st As New StoreTrans(con, trans)
                        st.StoreCode = StoreCode
                        ' Takes the first day of the transaction date's month with a two-digit
                        ' year: a Transdate that CDate reads as 17 March 2024 gives "01/03/24"
                        ' when the culture's date separator is "/". A Transdate CDate cannot parse
                        ' throws and aborts the import here.
                        st.MonthOfStatistics = Format(CDate(Transdate), "01/MM/yy")
                        st.Update()
                    End Try
                    ' Present and non-null columns overwrite the store's property; DBNull keeps
                    ' the existing value. Values are converted implicitly on assignment, so a
                    ' value of the wrong type throws and stops the import at this row.
                    If dt.Columns.Contains("StoreName") Then
                        If Not IsDBNull(dt.Rows(i).Item("StoreName")) Then
                            s.StoreName = dt.Rows(i).Item("StoreName")
                        End If
                    Else
                        If i = 0 Then
                            b.Append("StoreName,")
                        End If
                    End If

                    If dt.Columns.Contains("RegionCode") Then
                        If Not IsDBNull(dt.Rows(i).Item("RegionCode")) Then
                            s.RegionCode = dt.Rows(i).Item("RegionCode")
                        End If
                    Else
                        If i = 0 Then
                            b.Append("RegionCode,")
                        End If
                    End If

                    If dt.Columns.Contains("Address1") Then
                        If Not IsDBNull(dt.Rows(i).Item("Address1")) Then
                            s.Address1 = dt.Rows(i).Item("Address1")
                        End If
                    Else
                        If i = 0 Then
                            b.Append("Address1,")
                        End If
                    End If

                    If dt.Columns.Contains("Address2") Then
                        If Not IsDBNull(dt.Rows(i).Item("Address2")) Then
                            s.Address2 = dt.Rows(i).Item("Address2")
                        End If
                    Else
                        If i = 0 Then
                            b.Append("Address2,")
                        End If
                    End If


                    If dt.Columns.Contains("Address3") Then
                        If Not IsDBNull(dt.Rows(i).Item("Address3")) Then
                            s.Address3 = dt.Rows(i).Item("Address3")
                        End If
                    Else
                        If i = 0 Then
                            b.Append("Address3,")
                        End If
                    End If

                    If dt.Columns.Contains("CityCode") Then
                        If Not IsDBNull(dt.Rows(i).Item("CityCode")) Then
                            s.CityCode = dt.Rows(i).Item("CityCode")
                        End If
                    Else
                        If i = 0 Then
                            b.Append("CityCode,")
                        End If
                    End If

                    If dt.Columns.Contains("Pincode") Then
                        If Not IsDBNull(dt.Rows(i).Item("Pincode")) Then
                            s.Pincode = dt.Rows(i).Item("Pincode")
                        End If
                    Else
                        If i = 0 Then
                            b.Append("Pincode,")
                        End If
                    End If

                    If dt.Columns.Contains("Phone") Then
                        If Not IsDBNull(dt.Rows(i).Item("Phone")) Then
                            s.Phone = dt.Rows(i).Item("Phone")
                        End If
                    Else
                        If i = 0 Then
                            b.Append("Phone,")
                        End If
                    End If


                    If dt.Columns.Contains("Abbreviation") Then
                        If Not IsDBNull(dt.Rows(i).Item("Abbreviation")) Then
                            s.Abbreviation = dt.Rows(i).Item("Abbreviation")
                        End If
                    Else
                        If i = 0 Then
                            b.Append("Abbreviation,")
                        End If
                    End If

                    If dt.Columns.Contains("DLNumber") Then
                        If Not IsDBNull(dt.Rows(i).Item("DLNumber")) Then
                            s.DLNumber = dt.Rows(i).Item("DLNumber")
                        End If
                    Else
                        If i = 0 Then
                            b.Append("DLNumber,")
                        End If
                    End If

                    If dt.Columns.Contains("CSTNumber") Then
                        If Not IsDBNull(dt.Rows(i).Item("CSTNumber")) Then
                            s.CSTNumber = dt.Rows(i).Item("CSTNumber")
                        End If
                    Else
                        If i = 0 Then
                            b.Append("CSTNumber,")
                        End If
                    End If


                    If dt.Columns.Contains("TINNumber") Then
                        If Not IsDBNull(dt.Rows(i).Item("TINNumber")) Then
                            s.TINNumber = dt.Rows(i).Item("TINNumber")
                        End If
                    Else
                        If i = 0 Then
                            b.Append("TINNumber,")
                        End If
                    End If
                    If dt.Columns.Contains("IsActive") Then
                        If Not IsDBNull(dt.Rows(i).Item("IsActive")) Then
                            s.IsActive = dt.Rows(i).Item("IsActive")
                        End If
                    Else
                        If i = 0 Then
                            b.Append("IsActive,")
                        End If
                    End If

                    If dt.Columns.Contains("CreationDate") Then
                        If Not IsDBNull(dt.Rows(i).Item("CreationDate")) Then
                            s.CreationDate = dt.Rows(i).Item("CreationDate")
                        End If
                    Else
                        If i = 0 Then
                            b.Append("CreationDate,")
                        End If
                    End If

                    If dt.Columns.Contains("ModifiedDate") Then
                        If Not IsDBNull(dt.Rows(i).Item("ModifiedDate")) Then
                            s.ModifiedDate = dt.Rows(i).Item("ModifiedDate")
                        End If
                    Else
                        If i = 0 Then
                            b.Append("ModifiedDate,")
                        End If
                    End If
                    If dt.Columns.Contains("CreatedByUser") Then
                        If Not IsDBNull(dt.Rows(i).Item("CreatedByUser")) Then
                            s.CreatedByUser = dt.Rows(i).Item("CreatedByUser")
                        End If
                    Else
                        If i = 0 Then
                            b.Append("CreatedByUser,")
                        End If
                    End If

                    If dt.Columns.Contains("ModifiedByUser") Then
                        If Not IsDBNull(dt.Rows(i).Item("ModifiedByUser")) Then
                            s.ModifiedByUser = dt.Rows(i).Item("ModifiedByUser")
                        End If
                    Else
                        If i = 0 Then
                            b.Append("ModifiedByUser,")
                        End If
                    End If
                    If dt.Columns.Contains("WareHouse") Then
                        If Not IsDBNull(dt.Rows(i).Item("WareHouse")) Then
                            s.WareHouse = dt.Rows(i).Item("WareHouse")
                        End If
                    Else
                        If i = 0 Then
                            b.Append("WareHouse,")
                        End If
                    End If

                    If dt.Columns.Contains("IsWareHouse") Then
                        If Not IsDBNull(dt.Rows(i).Item("IsWareHouse")) Then
                            s.IsWareHouse = dt.Rows(i).Item("IsWareHouse")
                        End If
                    Else
                        If i = 0 Then
                            b.Append("IsWareHouse,")
                        End If
                    End If


                    ' Called once with the list of store columns missing from the table, within
                    ' the first row's transaction and before that row is saved.
                    If i = 0 Then
                        WriteErrorDescription(b, ErrorTitle, con, trans, TransDateTime)
                    End If
                    ' The store is saved after all columns are applied, then the row is committed;
                    ' trans is cleared so the handler cannot roll back a committed transaction.
                    s.Update()
                    trans.Commit()
                    trans = Nothing
                Next
                Return True
            Catch ex As Exception
                ' Same failure path as the other importers: log without a transaction, roll back
                ' the open row if any, show the message, return False.
                UpdateErrorDescInSyncErrorLog(con, Nothing, ErrorType.Master, ErrorTitle, Util.FormatErrorMessage(ex, ErrorMsgFormat.MessageOnly), TransDateTime)
                If Not trans Is Nothing Then
                    trans.Rollback()
                End If
                XtraMessageBox.Show(Util.FormatErrorMessage(ex, ErrorMsgFormat.MessageOnly), msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
            Finally
                trans = Nothing
            End Try
        End With
    End Function
#End Region

#Region "ProductOrderAttributeValueImport"
    ''' <summary>
    ''' Replaces the ProductOrderAttributeValue table's contents. It deletes all existing rows
    ''' first, then inserts one new record per DataTable row, each in its own transaction, with no
    ''' lookup of existing values.
    ''' </summary>
    Private Function ProdAttrValueImport(ByVal dt As DataTable, _
                             ByVal Transdate As String, _
                             ByVal con As IDbConnection, _
                             ByVal trans As IDbTransaction, _
                             Optional ByVal TransDateTime As Date = Nothing) As Boolean
        With dt
            Dim i As Integer
            Dim b As New System.Text.StringBuilder
            Dim ErrorTitle As String = "ProductOrderAttributeValue"
            Try
                ' The delete runs under the transaction passed in by the caller, not under the
                ' per-row transactions opened below, so rolling back a failing row does not undo
                ' it. It also runs when the table has zero rows.
                Util.Delete("ProductOrderAttributeValue", con, trans, Nothing)
                For i = 0 To dt.Rows.Count - 1
                    trans = con.BeginTransaction
                    ' Always a new record: the delete above is what keeps repeated imports from
                    ' piling up duplicate values.
                    Dim pv As New ProductOrderAttributeValue(con, trans)

                    ' Present and non-null columns set the new record's properties; DBNull leaves
                    ' the new object's default. A missing column is noted only on the first row.
                    If dt.Columns.Contains("AttributeValueId") Then
                        If Not IsDBNull(dt.Rows(i).Item("AttributeValueId")) Then
                            pv.AttributeValueId = dt.Rows(i).Item("AttributeValueId")
                        End If
                    Else
                        If i = 0 Then
                            b.Append("AttributeValueId,")
                        End If
                    End If
                    If dt.Columns.Contains("AttributeValueName") Then
                        If Not IsDBNull(dt.Rows(i).Item("AttributeValueName")) Then
                            pv.AttributeValueName = dt.Rows(i).Item("AttributeValueName")
                        End If
                    Else
                        If i = 0 Then
                            b.Append("AttributeValueName,")
                        End If
                    End If

                    If dt.Columns.Contains("OrderAttributeId") Then
                        If Not IsDBNull(dt.Rows(i).Item("OrderAttributeId")) Then
                            pv.OrderAttributeId = dt.Rows(i).Item("OrderAttributeId")
                        End If
                    Else
                        If i = 0 Then
                            b.Append("OrderAttributeId,")
                        End If
                    End If

                    If dt.Columns.Contains("IsActive") Then
                        If Not IsDBNull(dt.Rows(i).Item("IsActive")) Then
                            pv.IsActive = dt.Rows(i).Item("IsActive")
                        End If
                    Else
                        If i = 0 Then
                            b.Append("IsActive,")
                        End If
                    End If

                    If dt.Columns.Contains("CreationDate") Then
                        If Not IsDBNull(dt.Rows(i).Item("CreationDate")) Then
                            pv.CreationDate = dt.Rows(i).Item("CreationDate")
                        End If
                    Else
                        If i = 0 Then
                            b.Append("CreationDate,")
                        End If
                    End If

                    If dt.Columns.Contains("CreatedbyUser") Then
                        If Not IsDBNull(dt.Rows(i).Item("CreatedbyUser")) Then
                            pv.CreatedbyUser = dt.Rows(i).Item("CreatedbyUser")
                        End If
                    Else
                        If i = 0 Then
                            b.Append("CreatedbyUser,")
                        End If
                    End If

                    If dt.Columns.Contains("ModifiedDate") Then
                        If Not IsDBNull(dt.Rows(i).Item("ModifiedDate")) Then
                            pv.ModifiedDate = dt.Rows(i).Item("ModifiedDate")
                        End If
                    Else
                        If i = 0 Then
                            b.Append("ModifiedDate,")
                        End If
                    End If

                    If dt.Columns.Contains("ModifiedbyUser") Then
                        If Not IsDBNull(dt.Rows(i).Item("ModifiedbyUser")) Then
                            pv.ModifiedbyUser = dt.Rows(i).Item("ModifiedbyUser")
                        End If
                    Else
                        If i = 0 Then
                            b.Append("ModifiedbyUser,")
                        End If
                    End If

                    ' Reports the attribute value columns absent from the table, once, inside the
                    ' first row's transaction.
                    If i = 0 Then
                        WriteErrorDescription(b, ErrorTitle, con, trans, TransDateTime)
                    End If
                    ' Each new value is saved and committed individually; rows imported before a
                    ' failure stay in the table.
                    pv.Update()
                    trans.Commit()
                    trans = Nothing
                Next
                Return True
            Catch ex As Exception
                UpdateErrorDescInSyncErrorLog(con, Nothing, ErrorType.Master, ErrorTitle, Util.FormatErrorMessage(ex, ErrorMsgFormat.MessageOnly), TransDateTime)
                ' If the delete itself throws, trans still refers to the caller's transaction, so
                ' that transaction is rolled back here.
                If Not trans Is Nothing Then
                    trans.Rollback()
                End If
                XtraMessageBox.Show(Util.FormatErrorMessage(ex, ErrorMsgFormat.MessageOnly), msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
            Finally
                trans = Nothing
            End Try
        End With
    End Function
#End Region

End Class
