' Imports kitchen master rows and kitchen-to-product links from DataTables into the database, as
' part of the ImportExportUtil class. KitchenMasterImport commits each row in its own transaction.
' It updates an existing kitchen, or inserts a new one when KitchenMasterNotFoundException is
' raised. KitchenProductLinkImport runs one transaction that clears and rebuilds the links of
' every product in the table. Both collect the names of expected columns absent from the table
' while handling the first row and pass them to WriteErrorDescription once; on any other error
' they log it, roll back the open transaction, show a message box and return False.
Option Strict Off
Imports System.Text

Imports Microsoft.VisualBasic
Imports System.Security.Cryptography

Imports System.Data.SqlClient
Imports System.Data
Imports System.Math
Imports System.Windows.Forms

Imports DevExpress.XtraEditors

Imports Fennoren.DShopaid
Imports Fennoren.DShopaid.Data4Sql

Partial Public Class ImportExportUtil


    ''' <summary>
    ''' The trans argument is replaced by a fresh transaction for each row, so rows committed before
    ''' a failure stay saved and only the failing row is rolled back. An empty table returns True
    ''' without calling WriteErrorDescription.
    ''' </summary>
    Private Function KitchenMasterImport(ByVal dt As DataTable, ByVal Transdate As String, ByVal con As IDbConnection, ByVal trans As IDbTransaction, Optional ByVal TransDateTime As DateTime = Nothing) As Boolean
        Dim kitchenmstr As KitchenMaster
        ' Collects comma-terminated names of missing columns, appended only while i = 0; e.g. a
        ' table lacking PrinterName and PrintOption yields "PrinterName,PrintOption,".
        Dim sb As New Text.StringBuilder
        Dim s As String = "KitchenMaster"

        Try
            For i As Integer = 0 To dt.Rows.Count - 1
                ' The loop sets trans back to Nothing after each commit, so the outer handler
                ' rolls back only a row still in progress.
                trans = con.BeginTransaction
                Try
                    ' Looks up the existing kitchen with a filter built through Val, e.g. a
                    ' Kitchencode of "7" gives "Kitchencode=7". The copy below overwrites only
                    ' fields whose columns exist and hold non-null values, so the rest keep their
                    ' stored values.
                    kitchenmstr = New KitchenMaster("Kitchencode=" & Val(dt.Rows(i)("Kitchencode")), con, trans, True)
                    If dt.Columns.Contains("Kitchencode") Then
                        If Not IsDBNull(dt.Rows(i)("Kitchencode")) Then
                            kitchenmstr.Kitchencode = dt.Rows(i)("Kitchencode")
                        End If
                    Else
                        If i = 0 Then sb.Append("Kitchencode,")
                    End If

                    If dt.Columns.Contains("Kitchenname") Then
                        If Not IsDBNull(dt.Rows(i)("Kitchenname")) Then kitchenmstr.Kitchenname = dt.Rows(i)("Kitchenname")
                    Else
                        If i = 0 Then sb.Append("Kitchenname,")
                    End If

                    If dt.Columns.Contains("Abbrevation") Then
                        If Not IsDBNull(dt.Rows(i)("Abbrevation")) Then kitchenmstr.Abbrevation = dt.Rows(i)("Abbrevation")
                    Else
                        If i = 0 Then sb.Append("Abbrevation,")
                    End If

                    If dt.Columns.Contains("CreationDate") Then
                        If Not IsDBNull(dt.Rows(i)("CreationDate")) Then kitchenmstr.CreationDate = dt.Rows(i)("CreationDate")
                    Else
                        If i = 0 Then sb.Append("CreationDate,")
                    End If

                    If dt.Columns.Contains("CreatedbyUser") Then
                        If Not IsDBNull(dt.Rows(i)("CreatedbyUser")) Then kitchenmstr.CreatedbyUser = dt.Rows(i)("CreatedbyUser")
                    Else
                        If i = 0 Then sb.Append("CreatedbyUser,")
                    End If

                    If dt.Columns.Contains("ModifiedDate") Then
                        If Not IsDBNull(dt.Rows(i)("ModifiedDate")) Then kitchenmstr.ModifiedDate = dt.Rows(i)("ModifiedDate")
                    Else
                        If i = 0 Then sb.Append("ModifiedDate,")
                    End If

                    If dt.Columns.Contains("ModifiedbyUser") Then
                        If Not IsDBNull(dt.Rows(i)("ModifiedbyUser")) Then kitchenmstr.ModifiedbyUser = dt.Rows(i)("ModifiedbyUser")
                    Else
                        If i = 0 Then sb.Append("ModifiedbyUser,")
                    End If

                    If dt.Columns.Contains("IsActive") Then
                        If Not IsDBNull(dt.Rows(i)("IsActive")) Then kitchenmstr.IsActive = dt.Rows(i)("IsActive")
                    Else
                        If i = 0 Then sb.Append("IsActive,")
                    End If

                    If dt.Columns.Contains("PrinterName") Then
                        If Not IsDBNull(dt.Rows(i)("PrinterName")) Then kitchenmstr.PrinterName = dt.Rows(i)("PrinterName")
                    Else
                        If i = 0 Then sb.Append("PrinterName,")
                    End If

                    If dt.Columns.Contains("PrintOption") Then
                        If Not IsDBNull(dt.Rows(i)("PrintOption")) Then kitchenmstr.PrintOption = dt.Rows(i)("PrintOption")
                    Else
                        If i = 0 Then sb.Append("PrintOption,")
                    End If

                    ' Saves the loaded kitchen with its changed fields inside this row's
                    ' transaction.
                    kitchenmstr.Update()

                Catch ex4 As KitchenMasterNotFoundException
                    ' No kitchen matched the filter, so a new object bound to the same row
                    ' transaction receives the same column-by-column copy. Fields whose column is
                    ' missing or DBNull keep the new object's defaults.
                    kitchenmstr = New KitchenMaster(con, trans)
                    If dt.Columns.Contains("Kitchencode") Then
                        If Not IsDBNull(dt.Rows(i)("Kitchencode")) Then
                            kitchenmstr.Kitchencode = dt.Rows(i)("Kitchencode")
                        End If
                    Else
                        If i = 0 Then sb.Append("Kitchencode,")
                    End If

                    If dt.Columns.Contains("Kitchenname") Then
                        If Not IsDBNull(dt.Rows(i)("Kitchenname")) Then kitchenmstr.Kitchenname = dt.Rows(i)("Kitchenname")
                    Else
                        If i = 0 Then sb.Append("Kitchenname,")
                    End If

                    If dt.Columns.Contains("Abbrevation") Then
                        If Not IsDBNull(dt.Rows(i)("Abbrevation")) Then kitchenmstr.Abbrevation = dt.Rows(i)("Abbrevation")
                    Else
                        If i = 0 Then sb.Append("Abbrevation,")
                    End If

                    If dt.Columns.Contains("CreationDate") Then
                        If Not IsDBNull(dt.Rows(i)("CreationDate")) Then kitchenmstr.CreationDate = dt.Rows(i)("CreationDate")
                    Else
                        If i = 0 Then sb.Append("CreationDate,")
                    End If

                    If dt.Columns.Contains("CreatedbyUser") Then
                        If Not IsDBNull(dt.Rows(i)("CreatedbyUser")) Then kitchenmstr.CreatedbyUser = dt.Rows(i)("CreatedbyUser")
                    Else
                        If i = 0 Then sb.Append("CreatedbyUser,")
                    End If

                    If dt.Columns.Contains("ModifiedDate") Then
                        If Not IsDBNull(dt.Rows(i)("ModifiedDate")) Then kitchenmstr.ModifiedDate = dt.Rows(i)("ModifiedDate")
                    Else
                        If i = 0 Then sb.Append("ModifiedDate,")
                    End If

                    If dt.Columns.Contains("ModifiedbyUser") Then
                        If Not IsDBNull(dt.Rows(i)("ModifiedbyUser")) Then kitchenmstr.ModifiedbyUser = dt.Rows(i)("ModifiedbyUser")
                    Else
                        If i = 0 Then sb.Append("ModifiedbyUser,")
                    End If

                    If dt.Columns.Contains("IsActive") Then
                        If Not IsDBNull(dt.Rows(i)("IsActive")) Then kitchenmstr.IsActive = dt.Rows(i)("IsActive")
                    Else
                        If i = 0 Then sb.Append("IsActive,")
                    End If

                    If dt.Columns.Contains("PrinterName") Then
                        If Not IsDBNull(dt.Rows(i)("PrinterName")) Then kitchenmstr.PrinterName = dt.Rows(i)("PrinterName")
                    Else
                        If i = 0 Then sb.Append("PrinterName,")
                    End If

                    If dt.Columns.Contains("PrintOption") Then
                        If Not IsDBNull(dt.Rows(i)("PrintOption")) Then kitchenmstr.PrintOption = dt.Rows(i)("PrintOption")
                    Else
                        If i = 0 Then sb.Append("PrintOption,")
                    End If

                    ' If this save throws, control leaves the loop for the outer handler, which
                    ' rolls back this row only.
                    kitchenmstr.Update()
                End Try

                ' Called once, after the first row has checked every column, so sb already
                ' holds every missing column name.
                If i = 0 Then WriteErrorDescription(sb, s, con, trans, TransDateTime)

                trans.Commit()
                trans = Nothing
            Next
            ' Reached only when every row has been committed.
            Return True

        Catch ex As Exception
            ' Logs first, then rolls back the in-flight row if there is one, and then reports the
            ' error to the user; the caller receives False.
            UpdateErrorDescInSyncErrorLog(con, Nothing, ErrorType.Master, s, Util.FormatErrorMessage(ex, ErrorMsgFormat.Server), TransDateTime)
            If trans IsNot Nothing Then trans.Rollback()
            XtraMessageBox.Show(Util.FormatErrorMessage(ex, ErrorMsgFormat.Server), msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Unlike the kitchen import, all deletions and inserts share one transaction. A failure on any
    ''' row therefore rolls back the whole table, including the deletions.
    ''' </summary>
    Private Function KitchenProductLinkImport(ByVal dt As DataTable, ByVal Transdate As String, ByVal con As IDbConnection, ByVal trans As IDbTransaction, Optional ByVal TransDateTime As DateTime = Nothing) As Boolean
        Dim kitchenlnk As KitchenProductLink
        Dim sb As New Text.StringBuilder
        Dim s As String = "KitchenProductLink"

        Try
            trans = con.BeginTransaction
            ' Deletes every existing link for each product in the table before any insert. A
            ' separate pass keeps several rows for one product: rows (K1, P5) and (K2, P5) first
            ' clear P5 twice, then insert both, leaving P5 linked to K1 and K2. Interleaving the
            ' steps would let the second delete remove the first insert.
            For i As Integer = 0 To dt.Rows.Count - 1
                Util.Delete("KitchenProductLink", con, trans, "Productcode=" & Val(dt.Rows(i)("Productcode")))
            Next
            For i As Integer = 0 To dt.Rows.Count - 1
                ' Each row becomes a new link object; a DBNull or missing column leaves that field
                ' at the object's default.
                kitchenlnk = New KitchenProductLink(con, trans)
                If dt.Columns.Contains("Kitchencode") Then
                    If Not IsDBNull(dt.Rows(i)("Kitchencode")) Then kitchenlnk.Kitchencode = dt.Rows(i)("Kitchencode")
                Else
                    If i = 0 Then sb.Append("Kitchencode,")
                End If

                If dt.Columns.Contains("ProductCode") Then
                    If Not IsDBNull(dt.Rows(i)("ProductCode")) Then kitchenlnk.ProductCode = dt.Rows(i)("ProductCode")
                Else
                    If i = 0 Then sb.Append("ProductCode,")
                End If
                ' Runs once, after row 0 has checked both columns and before its save, so the
                ' missing-column report is written inside the same transaction.
                If i = 0 Then WriteErrorDescription(sb, s, con, trans, TransDateTime)
                kitchenlnk.Update()
            Next
            ' Commits deletions and inserts together, so the table's links are replaced all at
            ' once or not at all.
            trans.Commit()
            trans = Nothing
            Return True

        Catch ex As Exception
            UpdateErrorDescInSyncErrorLog(con, Nothing, ErrorType.Master, s, Util.FormatErrorMessage(ex, ErrorMsgFormat.Server), TransDateTime)
            ' Rollback undoes every deletion and insert made so far in this call.
            If trans IsNot Nothing Then trans.Rollback()
            XtraMessageBox.Show(Util.FormatErrorMessage(ex, ErrorMsgFormat.Server), msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        End Try
    End Function


End Class
