' Imports the rows of a DataTable into category, brand and bank master records, committing each
' row in its own transaction on the given connection. Each import function looks a record up by
' its code, builds a new one when the lookup throws the matching not-found exception, copies over
' the columns that exist and are not null, and saves it with Update. While reading the first row,
' the names of expected columns that the table lacks are gathered and handed to
' WriteErrorDescription with the table name. On any exception the open row transaction is rolled
' back, a message box is shown and False is returned, while rows committed earlier remain saved.
Imports System.Text
Imports DevExpress.XtraEditors
Imports Fennoren.DShopaid.Data4Sql
Imports Fennoren.DShopaid
Imports Fennoren.DShopaid.Data
Imports Fennoren.Win.ShopaidExceptions
Imports Fennoren.Win.DShopaid.PrintSettings

Partial Public Class ImportExportUtil

    ''' <summary>
    ''' The table must have a CategoryCode column. Whatever transaction the caller passes in is
    ''' replaced by a fresh one for each row, so the function returns True only after every row has
    ''' been committed.
    ''' </summary>
    Private Function CategoryImport(ByVal dt As DataTable, ByVal Transdate As String, ByVal con As IDbConnection, ByVal trans As IDbTransaction, Optional ByVal TransDateTime As Date = Nothing) As Boolean
        Try
            Dim objcatmaster As CategoryMaster
            Dim sqlstr As String

            Dim category As String
            Dim strsql As String
            Dim allowAdjustment As Integer
            Dim tbl As String = "CategoryMaster"
            sqlstr = ""
            Dim colheaders As New System.Text.StringBuilder
            Dim i As Integer


            ' An empty table skips the loop entirely: the function returns True and
            ' WriteErrorDescription is never called.
            For i = 0 To dt.Rows.Count - 1

                ' Each row gets its own transaction, so a failure on row 5 leaves rows 0 to 4
                ' committed and rolls back only row 5.
                trans = con.BeginTransaction()
                category = dt.Rows(i)("CategoryCode")

                Try
                    ' Single quotes are doubled inside the filter, so a code such as AB'C is
                    ' matched as 'AB''C'. A missing category raises
                    ' CategoryMasterNotFoundException, and a new object is then built on the same
                    ' connection and transaction.
                    objcatmaster = New CategoryMaster("CategoryCode = '" & Replace(category, "'", "''") & "'", con, trans, True)
                Catch ex As CategoryMasterNotFoundException
                    objcatmaster = New CategoryMaster(con, trans)
                    objcatmaster.CategoryCode = category
                End Try


                ' Every optional column follows one pattern. A present, non-null value overwrites
                ' the property. DBNull leaves the property as loaded or defaulted. A missing
                ' column is recorded only while i = 0, so each name appears once with a trailing
                ' comma: a table without Description and IsActive yields "Description,IsActive,".
                If dt.Columns.Contains("Description") Then

                    If Not IsDBNull(dt.Rows(i)("Description")) Then
                        objcatmaster.Description = dt.Rows(i)("Description")
                    End If
                ElseIf i = 0 Then
                    colheaders.Append("Description" & ",")
                End If


                If dt.Columns.Contains("CreationDate") Then
                    If Not IsDBNull(dt.Rows(i)("CreationDate")) Then
                        objcatmaster.CreationDate = dt.Rows(i)("CreationDate")
                    End If
                ElseIf i = 0 Then
                    colheaders.Append("CreationDate" & ",")
                End If




                If dt.Columns.Contains("CreatedbyUser") Then
                    If Not IsDBNull(dt.Rows(i)("CreatedbyUser")) Then
                        objcatmaster.CreatedbyUser = dt.Rows(i)("CreatedbyUser")

                    End If
                ElseIf i = 0 Then
                    colheaders.Append("CreatedbyUser" & ",")
                End If


                If dt.Columns.Contains("ModifiedbyUser") Then
                    If Not IsDBNull(dt.Rows(i)("ModifiedbyUser")) Then
                        objcatmaster.ModifiedbyUser = dt.Rows(i)("ModifiedbyUser")

                    End If
                ElseIf i = 0 Then
                    colheaders.Append("ModifiedbyUser" & ",")
                End If


                If dt.Columns.Contains("ModifiedDate") Then
                    If Not IsDBNull(dt.Rows(i)("ModifiedDate")) Then
                        objcatmaster.ModifiedDate = dt.Rows(i)("ModifiedDate")
                    End If
                ElseIf i = 0 Then
                    colheaders.Append("ModifiedDate" & ",")
                End If

                If dt.Columns.Contains("IsActive") Then
                    If Not IsDBNull(dt.Rows(i)("IsActive")) Then
                        objcatmaster.IsActive = dt.Rows(i)("IsActive")
                    End If
                ElseIf i = 0 Then
                    colheaders.Append("IsActive" & ",")
                End If

                If dt.Columns.Contains("CommissionPercentage") Then
                    If Not IsDBNull(dt.Rows(i)("CommissionPercentage")) Then
                        objcatmaster.CommissionPercentage = dt.Rows(i)("CommissionPercentage")
                    End If
                ElseIf i = 0 Then
                    colheaders.Append("CommissionPercentage" & ",")
                End If


                If dt.Columns.Contains("Classification") Then
                    If Not IsDBNull(dt.Rows(i)("Classification")) Then
                        objcatmaster.Classification = dt.Rows(i)("Classification")
                    End If
                ElseIf i = 0 Then
                    colheaders.Append("Classification" & ",")
                End If

                If dt.Columns.Contains("maintainsingleqty") Then
                    If Not IsDBNull(dt.Rows(i)("maintainsingleqty")) Then
                        ' CInt turns the cell into an Integer, so a value that cannot be converted
                        ' throws and rolls back this row.
                        objcatmaster.MaintainSingleQty = CInt(dt.Rows(i)("maintainsingleqty"))
                    End If
                ElseIf i = 0 Then
                    colheaders.Append("maintainsingleqty" & ",")
                End If

                ' Reset to 1 for each row, so a missing or null AllowStockAdj column stores 1. Val
                ' reads leading digits only: "0" gives 0, and text with no leading number also
                ' gives 0.
                allowAdjustment = 1

                If dt.Columns.Contains("AllowStockAdj") Then
                    If Not IsDBNull(dt.Rows(i)("AllowStockAdj")) Then
                        allowAdjustment = Val(dt.Rows(i)("AllowStockAdj"))
                    End If
                ElseIf i = 0 Then
                    colheaders.Append("AllowStockAdj" & ",")
                End If

                ' Called once, after every column check on the first row and inside that row's
                ' transaction, so the report commits or rolls back together with row 0.
                If i = 0 Then
                    WriteErrorDescription(colheaders, tbl, con, trans, TransDateTime)

                End If

                Dim categorycode As String

                categorycode = objcatmaster.CategoryCode

                ' The object is saved first. AllowAdjustment is then written by its own statement
                ' on the same transaction, so both changes commit together. The value goes in as a
                ' quoted string, for example '1'.
                objcatmaster.Update()

                sqlstr = "Update Categorymaster set AllowAdjustment ='" & Val(allowAdjustment) & "'" & " where CategoryCode='" & Replace(categorycode, "'", "''") & "'"

                Util.ExecuteQryNSP(con, CmdType.Text, ExecuteMode.ExecuteNonQuery, trans, sqlstr, Nothing, Nothing)

                ' Clearing trans after the commit stops the catch block from rolling back a
                ' transaction that has already been committed.
                trans.Commit()
                trans = Nothing
            Next


            CategoryImport = True


        Catch excp As Exception


            ' Only the current row's uncommitted transaction is rolled back.
            If Not trans Is Nothing Then trans.Rollback()

            ' The exception is shown to the user and not rethrown, so the caller sees only the
            ' False result.
            XtraMessageBox.Show(Util.FormatErrorMessage(excp, ErrorMsgFormat.GeneralErrorMsg), msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
            CategoryImport = False
        End Try
    End Function

    ''' <summary>
    ''' Unlike the category import, audit fields come from the current user and TransDateTime, not
    ''' from the table. IsActive is set to True whatever the input says. If TransDateTime is
    ''' omitted, it holds the zero Date value.
    ''' </summary>
    Private Function BrandImport(ByVal dt As DataTable, ByVal Transdate As String, ByVal con As IDbConnection, ByVal trans As IDbTransaction, Optional ByVal TransDateTime As Date = Nothing) As Boolean

        Try

            Dim objBrand As BrandMaster
            Dim strsql As String
            Dim brandCode As String

            Dim colheaders As New System.Text.StringBuilder

            Dim tbl As String = "BrandMaster"
            For i = 0 To dt.Rows.Count - 1


                ' Same per-row transaction scheme as the category import: rows committed before a
                ' failure stay saved.
                trans = con.BeginTransaction()

                Try

                    ' The lookup, the field copy and Update for an existing brand share one Try
                    ' block. Exceptions other than BrandMasterNotFoundException go to the outer
                    ' handler.
                    objBrand = New BrandMaster("BrandCode ='" & Replace(dt.Rows(i)("BrandCode").ToString(), "'", "''") & "'", con, trans, True)
                    If (dt.Columns.Contains("BrandName")) Then
                        If Not IsDBNull(dt.Rows(i)("BrandName")) Then
                            objBrand.BrandName = dt.Rows(i)("BrandName")
                        End If
                    ElseIf i = 0 Then
                        ' This branch appends to colheaders, but WriteErrorDescription is called
                        ' only in the new-brand branch. The missing-column report is therefore
                        ' written only when the first row's brand does not exist yet.
                        colheaders.Append("BrandName" & ",")
                    End If
                    ' An existing brand is stamped with modification details and keeps its
                    ' creation details.
                    objBrand.ModifiedbyUser = Util.UserName
                    objBrand.ModifiedDate = TransDateTime
                    objBrand.IsActive = True
                    objBrand.Update()
                Catch ex As BrandMasterNotFoundException

                    ' The code is read again from the row, because the lookup above converted it
                    ' only inside the filter string.
                    brandCode = dt.Rows(i)("BrandCode")
                    objBrand = New BrandMaster(con, trans)
                    objBrand.BrandCode = brandCode
                    If (dt.Columns.Contains("BrandName")) Then
                        If Not IsDBNull(dt.Rows(i)("BrandName")) Then
                            objBrand.BrandName = dt.Rows(i)("BrandName")
                        End If
                    ElseIf i = 0 Then
                        colheaders.Append("BrandName" & ",")
                    End If
                    ' A new brand is stamped with creation details, and its modification fields
                    ' are left unset here.
                    objBrand.CreationDate = TransDateTime
                    objBrand.CreatedbyUser = Util.UserName
                    objBrand.IsActive = True
                    If i = 0 Then
                        WriteErrorDescription(colheaders, tbl, con, trans, TransDateTime)

                    End If
                    objBrand.Update()

                End Try

                ' Reached after either branch, so each brand is committed before the next row
                ' begins.
                trans.Commit()
                trans = Nothing

            Next

            BrandImport = True

        Catch excp As Exception
            If Not trans Is Nothing Then trans.Rollback()
            XtraMessageBox.Show(Util.FormatErrorMessage(excp, ErrorMsgFormat.GeneralErrorMsg), msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
            BrandImport = False
        End Try

    End Function

    ''' <summary>
    ''' colheaders and tbl are declared outside the Try block because the catch block passes tbl to
    ''' the sync error log.
    ''' </summary>
    Private Function UserBankImport(ByVal dt As DataTable, ByVal Transdate As String, ByVal con As IDbConnection, ByVal trans As IDbTransaction, Optional ByVal TransDateTime As Date = Nothing) As Boolean
        Dim colheaders As New System.Text.StringBuilder

        Dim tbl As String = "Bank"
        Try

            Dim objbank As Bank
            Dim strsql As String
            ' BankCode is held as an Integer when a bank is created, so the cell must convert:
            ' "12" becomes 12, while "12A" throws InvalidCastException and the outer handler rolls
            ' back that row.
            Dim bankcode As Integer
            For i = 0 To dt.Rows.Count - 1

                trans = con.BeginTransaction()

                Try
                    ' The lookup uses the code's text, with single quotes doubled. A missing bank
                    ' raises BankNotFoundException, and a new Bank is then created on the same
                    ' transaction.
                    objbank = New Bank("BankCode='" & Replace(dt.Rows(i)("BankCode").ToString(), "'", "''") & "'", con, trans, True)

                Catch ex As BankNotFoundException

                    bankcode = dt.Rows(i)("BankCode")
                    objbank = New Bank(con, trans)
                    objbank.Bankcode = bankcode
                End Try
                ' Unlike the brand import, no audit fields get defaults: creation and modification
                ' values come only from table columns, using the same present-and-not-null rule.
                If dt.Columns.Contains("BankName") Then
                    If Not IsDBNull(dt.Rows(i)("BankName")) Then
                        objbank.Bankname = dt.Rows(i)("BankName")
                    End If
                ElseIf i = 0 Then
                    colheaders.Append("BankName" & ",")
                End If
                If dt.Columns.Contains("Address1") Then
                    If Not IsDBNull(dt.Rows(i)("Address1")) Then
                        objbank.Address1 = dt.Rows(i)("Address1")
                    End If
                ElseIf i = 0 Then
                    colheaders.Append("Address1" & ",")
                End If
                If dt.Columns.Contains("Address2") Then
                    If Not IsDBNull(dt.Rows(i)("Address2")) Then
                        objbank.Address2 = dt.Rows(i)("Address2")
                    End If
                ElseIf i = 0 Then
                    colheaders.Append("Address2" & ",")
                End If
                If dt.Columns.Contains("Address3") Then
                    If Not IsDBNull(dt.Rows(i)("Address3")) Then
                        objbank.Address3 = dt.Rows(i)("Address3")
                    End If
                ElseIf i = 0 Then
                    colheaders.Append("Address3" & ",")
                End If
                If dt.Columns.Contains("Citycode") Then
                    If Not IsDBNull(dt.Rows(i)("Citycode")) Then
                        objbank.Citycode = dt.Rows(i)("Citycode")
                    End If
                ElseIf i = 0 Then
                    colheaders.Append("Citycode" & ",")
                End If

                If dt.Columns.Contains("State") Then
                    If Not IsDBNull(dt.Rows(i)("State")) Then
                        objbank.State = dt.Rows(i)("State")
                    End If
                ElseIf i = 0 Then
                    colheaders.Append("State" & ",")
                End If
                If dt.Columns.Contains("Pincode") Then
                    If Not IsDBNull(dt.Rows(i)("Pincode")) Then
                        objbank.Pincode = dt.Rows(i)("Pincode")
                    End If
                ElseIf i = 0 Then
                    colheaders.Append("Pincode" & ",")
                End If
                If dt.Columns.Contains("Phone") Then
                    If Not IsDBNull(dt.Rows(i)("Phone")) Then
                        objbank.Phone = dt.Rows(i)("Phone")
                    End If
                ElseIf i = 0 Then
                    colheaders.Append("Phone" & ",")
                End If
                If dt.Columns.Contains("Accountnumber") Then
                    If Not IsDBNull(dt.Rows(i)("Accountnumber")) Then
                        objbank.Accountnumber = dt.Rows(i)("Accountnumber")
                    End If
                ElseIf i = 0 Then
                    colheaders.Append("Accountnumber" & ",")
                End If

                If dt.Columns.Contains("CreationDate") Then
                    If Not IsDBNull(dt.Rows(i)("CreationDate")) Then
                        objbank.CreationDate = dt.Rows(i)("CreationDate")
                    End If
                ElseIf i = 0 Then
                    colheaders.Append("CreationDate" & ",")
                End If
                If dt.Columns.Contains("ModifiedDate") Then
                    If Not IsDBNull(dt.Rows(i)("ModifiedDate")) Then
                        objbank.ModifiedDate = dt.Rows(i)("ModifiedDate")
                    End If
                ElseIf i = 0 Then
                    colheaders.Append("ModifiedDate" & ",")
                End If

                If dt.Columns.Contains("CreatedbyUser") Then
                    If Not IsDBNull(dt.Rows(i)("CreatedbyUser")) Then
                        objbank.CreatedbyUser = dt.Rows(i)("CreatedbyUser")
                    End If
                ElseIf i = 0 Then
                    colheaders.Append("CreatedbyUser" & ",")
                End If

                If dt.Columns.Contains("ModifiedbyUser") Then
                    If Not IsDBNull(dt.Rows(i)("ModifiedbyUser")) Then
                        objbank.ModifiedbyUser = dt.Rows(i)("ModifiedbyUser")
                    End If
                ElseIf i = 0 Then
                    colheaders.Append("ModifiedbyUser" & ",")
                End If

                ' The column is looked up as "isActive". DataTable column lookup by name falls
                ' back to a case-insensitive match, so a column named IsActive is still found.
                If dt.Columns.Contains("isActive") Then
                    If Not IsDBNull(dt.Rows(i)("isActive")) Then
                        objbank.isActive = dt.Rows(i)("isActive")
                    End If
                ElseIf i = 0 Then
                    colheaders.Append("isActive" & ",")
                End If

                If dt.Columns.Contains("EligibleforCashPickup") Then
                    If Not IsDBNull(dt.Rows(i)("EligibleforCashPickup")) Then
                        objbank.EligibleforCashPickup = dt.Rows(i)("EligibleforCashPickup")
                    End If
                ElseIf i = 0 Then
                    colheaders.Append("EligibleforCashPickup" & ",")
                End If


                ' As in the category import, missing columns are reported once, on the first row,
                ' inside that row's transaction, after every column has been checked.
                If i = 0 Then
                    WriteErrorDescription(colheaders, tbl, con, trans, TransDateTime)

                End If

                ' Update and Commit run only after all column assignments, so a conversion failure
                ' on any column leaves that bank row uncommitted.
                objbank.Update()
                trans.Commit()
                trans = Nothing
            Next


            UserBankImport = True


        Catch excp As Exception
            ' The error is written to the sync error log with Nothing as the transaction argument,
            ' before the rollback. The category and brand imports do not write this log entry.
            UpdateErrorDescInSyncErrorLog(con, Nothing, ErrorType.Master, tbl, Util.FormatErrorMessage(excp, ErrorMsgFormat.GeneralErrorMsg), TransDateTime)
            If Not trans Is Nothing Then trans.Rollback()
            XtraMessageBox.Show(Util.FormatErrorMessage(excp, ErrorMsgFormat.GeneralErrorMsg), msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
            ' As with the other imports, the error is shown and not rethrown, and rows committed
            ' earlier are kept.
            UserBankImport = False
        End Try

    End Function


End Class
