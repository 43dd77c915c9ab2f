' Loads rows from imported DataTables into three tables: product order attribute masters,
' product-to-attribute links and locations, through the Data4Sql objects of the same names. Each
' method walks the rows in order and opens a fresh transaction for each row. It copies every
' column that is present and not DBNull onto the object, calls Update and commits, so rows saved
' before a failure stay saved. Columns absent from the table are gathered on the first row and
' handed once to WriteErrorDescription. The master and link imports call Delete on their table
' before the loop, while the location import finds an existing row by LocationId or creates one.
Imports System.Data.SqlClient
Imports Fennoren
Imports Fennoren.Win.Shopaid
Imports System.Text
Imports Fennoren.Win.DShopAid.PrintSettings
Partial Public Class ImportExportUtil

    ''' <summary>
    ''' Delete runs first under the caller's transaction, then each row gets its own transaction. An
    ''' empty dt still runs Delete and returns True without ever calling WriteErrorDescription.
    ''' </summary>
    Private Function ProdAttrMasterImport(ByVal dt As DataTable, ByVal Transdate As String, ByVal con As IDbConnection, ByVal trans As IDbTransaction, Optional ByVal TransDateTime As Date = Nothing) As Boolean
        Dim tbname As String = "ProductOrderAttributeMaster"
        Dim strColList As New Text.StringBuilder
        Try
            ' If Delete throws, trans is still the caller's transaction, and that is what the
            ' Catch rolls back.
            Delete("ProductOrderAttributeMaster", con, trans, Nothing)
            For i As Integer = 0 To dt.Rows.Count - 1
                ' Overwrites the parameter. From here on the Catch relies on trans holding either
                ' the open row transaction or Nothing between rows.
                trans = con.BeginTransaction
                Dim obj As New Fennoren.DShopaid.Data4Sql.ProductOrderAttributeMaster(con, trans)
                ' Missing columns are recorded only when i = 0 because every row of a DataTable
                ' shares the same columns. A present column holding DBNull leaves the property at
                ' whatever the new object already holds.
                If dt.Columns.Contains("OrderAttributeId") Then
                    If Not IsDBNull(dt.Rows(i).Item("OrderAttributeId")) Then obj.OrderAttributeId = dt.Rows(i).Item("OrderAttributeId")
                Else
                    If i = 0 Then strColList.Append("OrderAttributeId,")
                End If
                If dt.Columns.Contains("OrderAttributeName") Then
                    If Not IsDBNull(dt.Rows(i).Item("OrderAttributeName")) Then obj.OrderAttributeName = dt.Rows(i).Item("OrderAttributeName")
                Else
                    If i = 0 Then strColList.Append("OrderAttributeName,")
                End If
                If dt.Columns.Contains("IsActive") Then
                    If Not IsDBNull(dt.Rows(i).Item("IsActive")) Then obj.IsActive = dt.Rows(i).Item("IsActive")
                Else
                    If i = 0 Then strColList.Append("IsActive,")
                End If
                If dt.Columns.Contains("CreationDate") Then
                    If Not IsDBNull(dt.Rows(i).Item("CreationDate")) Then obj.CreationDate = dt.Rows(i).Item("CreationDate")
                Else
                    If i = 0 Then strColList.Append("CreationDate,")
                End If
                If dt.Columns.Contains("CreatedbyUser") Then
                    If Not IsDBNull(dt.Rows(i).Item("CreatedbyUser")) Then obj.CreatedbyUser = dt.Rows(i).Item("CreatedbyUser")
                Else
                    If i = 0 Then strColList.Append("CreatedbyUser,")
                End If
                If dt.Columns.Contains("ModifiedDate") Then
                    If Not IsDBNull(dt.Rows(i).Item("ModifiedDate")) Then obj.ModifiedDate = dt.Rows(i).Item("ModifiedDate")
                Else
                    If i = 0 Then strColList.Append("ModifiedDate,")
                End If
                If dt.Columns.Contains("ModifiedbyUser") Then
                    If Not IsDBNull(dt.Rows(i).Item("ModifiedbyUser")) Then obj.ModifiedbyUser = dt.Rows(i).Item("ModifiedbyUser")
                Else
                    If i = 0 Then strColList.Append("ModifiedbyUser,")
                End If

                ' After the first row's checks, strColList holds each missing column followed by a
                ' comma. For example, lacking IsActive and ModifiedDate gives
                ' "IsActive,ModifiedDate,". It is passed the first row's transaction and runs
                ' before that row is saved.
                If i = 0 Then
                    WriteErrorDescription(strColList, tbname, con, trans, TransDateTime)
                End If
                obj.Update()
                trans.Commit()
                ' Clearing trans keeps the Catch from rolling back a transaction that is already
                ' committed, for example when BeginTransaction for the next row fails.
                trans = Nothing
            Next
            Return True
        Catch ex As Exception
            ' Rolled back first, then logged with no transaction so that the rollback cannot
            ' remove the log entry.
            If Not trans Is Nothing Then trans.Rollback()
            UpdateErrorDescInSyncErrorLog(con, Nothing, ErrorType.Master, tbname, FormatErrorMessage(ex, ErrorMsgFormat.Detailed), TransDateTime)
            DevExpress.XtraEditors.XtraMessageBox.Show(FormatErrorMessage(ex, ErrorMsgFormat.Detailed), msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        End Try

    End Function
    ''' <summary>
    ''' Follows the same per-row flow as the master import, but the ID of each link is generated
    ''' here rather than read from dt.
    ''' </summary>
    Private Function ProdAttrLinkImport(ByVal dt As DataTable, ByVal Transdate As String, ByVal con As IDbConnection, ByVal trans As IDbTransaction, Optional ByVal TransDateTime As Date = Nothing) As Boolean
        Dim strColList As New Text.StringBuilder
        Dim tbname As String = "ProductOrderAttributeLink"
        Try
            Delete("ProductOrderAttributeLink", con, trans, Nothing)
            For i As Integer = 0 To dt.Rows.Count - 1
                trans = con.BeginTransaction
                Dim obj As New Fennoren.DShopaid.Data4Sql.ProductOrderAttributeLink(con, trans)
                Dim id As Integer
                ' The next ID is read inside the row's own transaction. isNull turns an empty
                ' table into 0, so the first row gets 1. Because each row commits before the next
                ' MAX is taken, the second row gets 2. A table whose highest id is 7 would give 8.
                id = CInt(ExecuteQryNSP(con, CmdType.Text, ExecuteMode.ExecuteScalar, trans, "Select isNull(Max(id),0)  from ProductOrderAttributelink", Nothing, Nothing))
                id = id + 1
                obj.ID = id
                If dt.Columns.Contains("ProductCode") Then
                    If Not IsDBNull(dt.Rows(i).Item("ProductCode")) Then obj.ProductCode = dt.Rows(i).Item("ProductCode")
                Else
                    If i = 0 Then strColList.Append("ProductCode,")
                End If
                If dt.Columns.Contains("ProductOrderAttributeID") Then
                    If Not IsDBNull(dt.Rows(i).Item("ProductOrderAttributeID")) Then obj.ProductOrderAttributeID = dt.Rows(i).Item("ProductOrderAttributeID")
                Else
                    If i = 0 Then strColList.Append("ProductOrderAttributeID,")
                End If
                If dt.Columns.Contains("ProductOrderAttributeValue") Then
                    If Not IsDBNull(dt.Rows(i).Item("ProductOrderAttributeValue")) Then obj.ProductOrderAttributeValue = dt.Rows(i).Item("ProductOrderAttributeValue")
                Else
                    If i = 0 Then strColList.Append("ProductOrderAttributeValue,")
                End If

                If i = 0 Then
                    WriteErrorDescription(strColList, tbname, con, trans, TransDateTime)
                End If
                obj.Update()
                trans.Commit()
                trans = Nothing

            Next
            Return True
        Catch ex As Exception
            ' Rolled back first, then logged outside the row's transaction so the entry survives.
            If Not trans Is Nothing Then trans.Rollback()
            UpdateErrorDescInSyncErrorLog(con, Nothing, ErrorType.Master, "ProductOrderAttributeLink", FormatErrorMessage(ex, ErrorMsgFormat.Detailed), TransDateTime)
            DevExpress.XtraEditors.XtraMessageBox.Show(FormatErrorMessage(ex, ErrorMsgFormat.Detailed), msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        End Try

    End Function
    ''' <summary>
    ''' Updates or inserts locations keyed by LocationId. Unlike the other two imports there is no
    ''' Delete, so locations absent from dt are left as they are. LocationId has no Contains check,
    ''' so a table without that column fails on the first row and lands in the Catch.
    ''' </summary>
    Private Function LocationImport(ByVal dt As DataTable, ByVal Transdate As String, ByVal con As IDbConnection, ByVal trans As IDbTransaction, Optional ByVal TransDateTime As Date = Nothing) As Boolean
        Dim strColList As New Text.StringBuilder
        Dim tbname As String = "Location"
        Dim locationId As Integer
        Try
            For i As Integer = 0 To dt.Rows.Count - 1
                trans = con.BeginTransaction
                Dim obj As Fennoren.DShopaid.Data4Sql.Location
                Try
                    ' Doubling single quotes keeps the value inside the quoted filter, so O'Neil
                    ' becomes 'O''Neil'. For an existing location, columns that are missing or
                    ' DBNull are not assigned, so whatever the loaded object holds is written back
                    ' by Update.
                    obj = New Fennoren.DShopaid.Data4Sql.Location("LocationId = '" & Replace(Convert.ToString(dt.Rows(i).Item("LocationId")), "'", "''") & "'", con, trans, False)
                Catch nfex As Fennoren.DShopaid.LocationNotFoundException
                    ' Only the not-found exception leads to an insert; any other failure while
                    ' loading goes to the outer Catch.
                    locationId = dt.Rows(i).Item("LocationId")
                    obj = New Fennoren.DShopaid.Data4Sql.Location(con, trans)
                    obj.Locationid = locationId
                End Try
                If dt.Columns.Contains("Description") Then
                    If Not IsDBNull(dt.Rows(i).Item("Description")) Then obj.Description = dt.Rows(i).Item("Description")
                Else
                    If i = 0 Then strColList.Append("Description,")
                End If
                If dt.Columns.Contains("Billing") Then
                    ' The four flag columns Billing, InwardEntry, Issue and Receipt are stored one
                    ' lower than supplied, so an input of 2 becomes 1 and 1 becomes 0. Val reads
                    ' the leading number of the text, so non-numeric text gives 0 and is stored as
                    ' -1.
                    If Not IsDBNull(dt.Rows(i).Item("Billing")) Then obj.Billing = Val(dt.Rows(i).Item("Billing")) - 1
                Else
                    If i = 0 Then strColList.Append("Billing,")
                End If
                If dt.Columns.Contains("InwardEntry") Then
                    If Not IsDBNull(dt.Rows(i).Item("InwardEntry")) Then obj.InwardEntry = Val(dt.Rows(i).Item("InwardEntry")) - 1
                Else
                    If i = 0 Then strColList.Append("InwardEntry,")
                End If
                If dt.Columns.Contains("Issue") Then
                    If Not IsDBNull(dt.Rows(i).Item("Issue")) Then obj.Issue = Val(dt.Rows(i).Item("Issue")) - 1
                Else
                    If i = 0 Then strColList.Append("Issue,")
                End If
                If dt.Columns.Contains("Receipt") Then
                    If Not IsDBNull(dt.Rows(i).Item("Receipt")) Then obj.Receipt = Val(dt.Rows(i).Item("Receipt")) - 1
                Else
                    If i = 0 Then strColList.Append("Receipt,")
                End If
                If dt.Columns.Contains("CreationDate") Then
                    If Not IsDBNull(dt.Rows(i).Item("CreationDate")) Then obj.CreationDate = dt.Rows(i).Item("CreationDate")
                Else
                    If i = 0 Then strColList.Append("CreationDate,")
                End If
                If dt.Columns.Contains("ModifiedDate") Then
                    If Not IsDBNull(dt.Rows(i).Item("ModifiedDate")) Then obj.ModifiedDate = dt.Rows(i).Item("ModifiedDate")
                Else
                    If i = 0 Then strColList.Append("ModifiedDate,")
                End If
                If dt.Columns.Contains("CreatedbyUser") Then
                    If Not IsDBNull(dt.Rows(i).Item("CreatedbyUser")) Then obj.CreatedbyUser = dt.Rows(i).Item("CreatedbyUser")
                Else
                    If i = 0 Then strColList.Append("CreatedbyUser,")
                End If
                If dt.Columns.Contains("ModifiedbyUser") Then
                    If Not IsDBNull(dt.Rows(i).Item("ModifiedbyUser")) Then obj.ModifiedbyUser = dt.Rows(i).Item("ModifiedbyUser")
                Else
                    If i = 0 Then strColList.Append("ModifiedbyUser,")
                End If
                If dt.Columns.Contains("isActive") Then
                    If Not IsDBNull(dt.Rows(i).Item("isActive")) Then obj.isActive = dt.Rows(i).Item("isActive")
                Else
                    If i = 0 Then strColList.Append("isActive,")
                End If

                If i = 0 Then
                    WriteErrorDescription(strColList, tbname, con, trans, TransDateTime)
                End If
                obj.Update()
                trans.Commit()
                trans = Nothing

            Next
            Return True
        Catch ex As Exception
            ' Rows from earlier iterations stay committed and only the row in progress is undone,
            ' so a False return can follow a partial import.
            If Not trans Is Nothing Then trans.Rollback()
            UpdateErrorDescInSyncErrorLog(con, Nothing, ErrorType.Master, tbname, FormatErrorMessage(ex, ErrorMsgFormat.Detailed), TransDateTime)
            DevExpress.XtraEditors.XtraMessageBox.Show(FormatErrorMessage(ex, ErrorMsgFormat.Detailed), msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        End Try

    End Function


End Class
