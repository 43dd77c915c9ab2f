' Imports customer master rows from a DataTable, giving each row its own database transaction. For
' each row with a nonzero numeric customercode, it loads the matching customer by customercode or
' alternatecode (the StoreCodeInCustomer option decides which), copies every present, non-null
' column onto it and saves it. When the lookup raises CustomerNotFoundException, it builds a new
' customer and a CustomerTrans record for the transaction month instead. Columns missing from the
' table are collected on the first row and written once through WriteErrorDescription. An
' unexpected exception is logged, rolls back the open row and returns False; earlier rows stay
' committed.
#Region "Imports Directives"
Imports System.Text
Imports FarPoint.Web.Spread
Imports System.Windows.Forms
Imports Fennoren.DShopaid.Reports
Imports WslTaxutilities
Imports System.Data.SqlClient
Imports DevExpress.XtraEditors
Imports Fennoren.DShopaid
Imports System.Data.Common

Imports System.Exception
#End Region

Partial Public Class ImportExportUtil

    'Added during NS Import on 02/06/2012
    Private Function CustomerImport(ByVal dt As DataTable, ByVal Transdate As String, ByVal con As IDbConnection, ByVal trans As IDbTransaction, Optional ByVal TransDateTime As Date = Nothing) As Boolean
        ' Reused for every row: either the loaded existing record or, in the not-found handler, a
        ' newly constructed one.
        Dim customer As Fennoren.DShopaid.Data4Sql.Customer
        ' Created only on the insert path, so a statistics record is written for new customers and
        ' never for updated ones.
        Dim custrans As Fennoren.DShopaid.Data4Sql.CustomerTrans

        ' Set only in the not-found handler: taken from the import row or generated as the next
        ' free code.
        Dim custcode As Integer
        ' Collects the names of import columns that the table lacks, each followed by a comma.
        ' Names are appended only while the row index is 0, because every row shares the same
        ' columns.
        Dim sb As StringBuilder = New StringBuilder
        ' Table label passed to WriteErrorDescription and to every sync error log entry this
        ' function writes.
        Dim CustomTableName As String = "Customer"

        Try

            Dim intRowCnt As Integer = 0   'Added on 23/01/2012
            ' Rows are handled in order, and each row commits on its own. A failure on row 5
            ' leaves rows 0 to 4 saved and skips every later row.
            For intRowCnt = 0 To dt.Rows.Count - 1
                ' Val reads the leading number of the code, so "0042" gives 42 and "A17" gives 0.
                ' A zero result skips the row here, and the check below logs it.
                If Val(dt.Rows(intRowCnt).Item("customercode")) = 0 Then
                Else
                    ' Each row opens a fresh transaction on the shared connection and overwrites
                    ' the trans argument. The outer handler therefore rolls back only the row that
                    ' was being processed.
                    trans = con.BeginTransaction
                    Try
                        ' With StoreCodeInCustomer equal to 1, the import code is treated as the
                        ' customer code itself. Any other value treats it as an alternate code,
                        ' and new customers then get a generated customer code.
                        If Val(Util.GetOptionParameter1(DShopaidOptions.AllOptions.OTHOPTIONS, "StoreCodeInCustomer", False, Nothing, Nothing, Nothing)) = 1 Then
                            ' The filter is built from Val of the code, so "0042" searches for
                            ' customercode='42'. A CustomerNotFoundException raised anywhere in
                            ' this Try sends the row to the insert handler below.
                            customer = New Fennoren.DShopaid.Data4Sql.Customer("customercode='" & Val(dt.Rows(intRowCnt).Item("customercode")) & "'", con, trans, True)
                        Else
                            ' Same lookup as above, but matched against alternatecode, still using
                            ' the numeric form produced by Val.
                            customer = New Fennoren.DShopaid.Data4Sql.Customer("alternatecode='" & Val(dt.Rows(intRowCnt).Item("customercode")) & "'", con, trans, True)
                        End If

                        ' CustomerName is read without a column check, so the import table must
                        ' carry that column. Otherwise the read raises an exception that reaches
                        ' the outer handler and stops the import.
                        If Not IsDBNull(dt.Rows(intRowCnt).Item("CustomerName")) Then
                            customer.CustomerName = dt.Rows(intRowCnt).Item("CustomerName")
                        End If

                        ' Every optional field uses the same pattern. It copies the value only
                        ' when the column exists and the cell is not DBNull, so a null cell leaves
                        ' the stored value unchanged.
                        If dt.Columns.Contains("Allowcredit") = True Then
                            If Not IsDBNull(dt.Rows(intRowCnt).Item("Allowcredit")) Then
                                customer.Allowcredit = dt.Rows(intRowCnt).Item("Allowcredit")
                            End If
                        Else
                            ' On the first row, a missing column is recorded for the error
                            ' description instead of being treated as a failure.
                            If intRowCnt = 0 Then sb.Append("Allowcredit,")
                        End If

                        If dt.Columns.Contains("CAaddress1") = True Then
                            If Not IsDBNull(dt.Rows(intRowCnt).Item("CAaddress1")) Then
                                ' Assignments rely on implicit conversion from the cell's Object
                                ' value. A cell that cannot convert to the property's type raises
                                ' an exception, which aborts the import through the outer handler.
                                customer.Address1 = dt.Rows(intRowCnt).Item("CAAddress1")
                            End If
                        Else
                            If intRowCnt = 0 Then sb.Append("CAaddress1,")
                        End If

                        If dt.Columns.Contains("CAAddress2") = True Then
                            If Not IsDBNull(dt.Rows(intRowCnt).Item("CAAddress2")) Then
                                customer.Address2 = dt.Rows(intRowCnt).Item("CAAddress2")
                            End If
                        Else
                            If intRowCnt = 0 Then sb.Append("CAAddress2,")
                        End If

                        If dt.Columns.Contains("CAaddress3") = True Then
                            If Not IsDBNull(dt.Rows(intRowCnt).Item("CAaddress3")) Then
                                customer.Address3 = dt.Rows(intRowCnt).Item("CAaddress3")
                            End If
                        Else
                            If intRowCnt = 0 Then sb.Append("CAaddress3,")
                        End If

                        If dt.Columns.Contains("CApincode") = True Then
                            If Not IsDBNull(dt.Rows(intRowCnt).Item("CAPincode")) Then
                                customer.Pincode = dt.Rows(intRowCnt).Item("CApincode")
                            End If
                        Else
                            If intRowCnt = 0 Then sb.Append("CApincode,")
                        End If

                        If dt.Columns.Contains("CAMobile") = True Then
                            If Not IsDBNull(dt.Rows(intRowCnt).Item("CAMobile")) Then
                                ' The CAMobile column feeds the CPPhone property; the landline
                                ' goes to Phone further down.
                                customer.CPPhone = dt.Rows(intRowCnt).Item("CAMobile")
                            End If
                        Else
                            If intRowCnt = 0 Then sb.Append("CAMobile,")
                        End If

                        If dt.Columns.Contains("password") = True Then
                            If Not IsDBNull(dt.Rows(intRowCnt).Item("Password")) Then
                                ' The import's password column is stored in WebPassword.
                                customer.WebPassword = dt.Rows(intRowCnt).Item("password")
                            End If
                        Else
                            If intRowCnt = 0 Then sb.Append("password,")
                        End If

                        If dt.Columns.Contains("CreatedDate") = True Then
                            If Not IsDBNull(dt.Rows(intRowCnt).Item("CreatedDate")) Then
                                customer.CreationDate = dt.Rows(intRowCnt).Item("CreatedDate")
                            End If
                        Else
                            If intRowCnt = 0 Then sb.Append("CreatedDate,")
                        End If

                        If dt.Columns.Contains("ModifiedDate") = True Then
                            If Not IsDBNull(dt.Rows(intRowCnt).Item("ModifiedDate")) Then
                                customer.ModifiedDate = dt.Rows(intRowCnt).Item("ModifiedDate")
                            End If
                        Else
                            If intRowCnt = 0 Then sb.Append("ModifiedDate,")
                        End If

                        If dt.Columns.Contains("Gender") = True Then
                            If Not IsDBNull(dt.Rows(intRowCnt).Item("Gender")) Then
                                customer.Sex = dt.Rows(intRowCnt).Item("Gender")
                            End If
                        Else
                            If intRowCnt = 0 Then sb.Append("Gender,")
                        End If

                        If dt.Columns.Contains("CALandLine") = True Then
                            If Not IsDBNull(dt.Rows(intRowCnt).Item("CALandLine")) Then
                                customer.Phone = dt.Rows(intRowCnt).Item("CALandLine")
                            End If
                        Else
                            If intRowCnt = 0 Then sb.Append("CALandLine,")
                        End If

                        If dt.Columns.Contains("CAEmail") = True Then
                            If Not IsDBNull(dt.Rows(intRowCnt).Item("CAEmail")) Then
                                customer.Email = dt.Rows(intRowCnt).Item("CAEmail")
                            End If
                        Else
                            If intRowCnt = 0 Then sb.Append("CAEmail,")
                        End If

                        If dt.Columns.Contains("CreditLimit") = True Then
                            If Not IsDBNull(dt.Rows(intRowCnt).Item("CreditLimit")) Then
                                customer.Creditlimit = dt.Rows(intRowCnt).Item("CreditLimit")
                            End If
                        Else
                            If intRowCnt = 0 Then sb.Append("CreditLimit,")
                        End If

                        If dt.Columns.Contains("CreditDays") = True Then
                            If Not IsDBNull(dt.Rows(intRowCnt).Item("CreditDays")) Then
                                ' CreditDays goes through Val, so a text cell such as "30 days"
                                ' becomes 30 and non-numeric text becomes 0. The other numeric
                                ' fields are assigned without this step.
                                customer.Creditdays = Val(dt.Rows(intRowCnt).Item("CreditDays"))
                            End If
                        Else
                            If intRowCnt = 0 Then sb.Append("CreditDays,")
                        End If

                        If dt.Columns.Contains("IsActive") = True Then
                            If Not IsDBNull(dt.Rows(intRowCnt).Item("IsActive")) Then
                                customer.IsActive = dt.Rows(intRowCnt).Item("IsActive")
                            End If
                        Else
                            If intRowCnt = 0 Then sb.Append("IsActive,")
                        End If

                        If dt.Columns.Contains("DateOfBirth") = True Then
                            If Not IsDBNull(dt.Rows(intRowCnt).Item("DateOfBirth")) Then
                                customer.DateOfBirth = dt.Rows(intRowCnt).Item("DateOfBirth")
                            End If
                        Else
                            If intRowCnt = 0 Then sb.Append("DateOfBirth,")
                        End If

                        If dt.Columns.Contains("DateOfAnniversary") = True Then
                            If Not IsDBNull(dt.Rows(intRowCnt).Item("DateOfAnniversary")) Then
                                customer.AnniversaryDate = dt.Rows(intRowCnt).Item("DateOfAnniversary")
                            End If
                        Else
                            If intRowCnt = 0 Then sb.Append("DateOfAnniversary,")
                        End If

                        If dt.Columns.Contains("ModifiedUser") = True Then
                            If Not IsDBNull(dt.Rows(intRowCnt).Item("ModifiedUser")) Then
                                customer.ModifiedByUser = dt.Rows(intRowCnt).Item("ModifiedUser")
                            End If
                        Else
                            If intRowCnt = 0 Then sb.Append("ModifiedUser,")
                        End If

                        If dt.Columns.Contains("Discountpercent") = True Then
                            If Not IsDBNull(dt.Rows(intRowCnt).Item("Discountpercent")) Then
                                customer.Discountpercent = dt.Rows(intRowCnt).Item("Discountpercent")
                            End If
                        Else
                            If intRowCnt = 0 Then sb.Append("Discountpercent,")
                        End If

                        If dt.Columns.Contains("CSTNumber") = True Then
                            If Not IsDBNull(dt.Rows(intRowCnt).Item("CSTNumber")) Then
                                customer.CSTNumber = dt.Rows(intRowCnt).Item("CSTNumber")
                            End If
                        Else
                            If intRowCnt = 0 Then sb.Append("CSTNumber,")
                        End If

                        If dt.Columns.Contains("Dlnumber") = True Then
                            If Not IsDBNull(dt.Rows(intRowCnt).Item("Dlnumber")) Then
                                customer.Dlnumber = dt.Rows(intRowCnt).Item("Dlnumber")
                            End If
                        Else
                            If intRowCnt = 0 Then sb.Append("Dlnumber,")
                        End If

                        If dt.Columns.Contains("Dlnumber1") = True Then
                            If Not IsDBNull(dt.Rows(intRowCnt).Item("Dlnumber1")) Then
                                customer.Dlnumber1 = dt.Rows(intRowCnt).Item("Dlnumber1")
                            End If
                        Else
                            If intRowCnt = 0 Then sb.Append("Dlnumber1,")
                        End If

                        If dt.Columns.Contains("Tinnumber") = True Then
                            If Not IsDBNull(dt.Rows(intRowCnt).Item("Tinnumber")) Then
                                customer.Tinnumber = dt.Rows(intRowCnt).Item("Tinnumber")
                            End If
                        Else
                            If intRowCnt = 0 Then sb.Append("Tinnumber,")
                        End If

                        ' Billing is always enabled for imported customers, whatever the import
                        ' data says.
                        customer.AllowBilling = True

                        If dt.Columns.Contains("IsInsuranceCompany") = True Then
                            If Not IsDBNull(dt.Rows(intRowCnt).Item("IsInsuranceCompany")) Then
                                customer.IsInsuranceCompany = dt.Rows(intRowCnt).Item("IsInsuranceCompany")
                            End If
                        Else
                            If intRowCnt = 0 Then sb.Append("IsInsuranceCompany,")
                        End If

                        If dt.Columns.Contains("FirstName") = True Then
                            If Not IsDBNull(dt.Rows(intRowCnt).Item("FirstName")) Then
                                ' FirstName, MiddleName and LastName all write the same
                                ' InsuranceCompanyCode property. The last non-null one among them,
                                ' in that order, is the value that is kept.
                                customer.InsuranceCompanyCode = dt.Rows(intRowCnt).Item("FirstName")
                            End If
                        Else
                            If intRowCnt = 0 Then sb.Append("FirstName,")
                        End If

                        If dt.Columns.Contains("MiddleName") = True Then
                            If Not IsDBNull(dt.Rows(intRowCnt).Item("MiddleName")) Then
                                customer.InsuranceCompanyCode = dt.Rows(intRowCnt).Item("MiddleName")
                            End If
                        Else
                            If intRowCnt = 0 Then sb.Append("MiddleName,")
                        End If

                        If dt.Columns.Contains("LastName") = True Then
                            If Not IsDBNull(dt.Rows(intRowCnt).Item("LastName")) Then
                                customer.InsuranceCompanyCode = dt.Rows(intRowCnt).Item("LastName")
                            End If
                        Else
                            If intRowCnt = 0 Then sb.Append("LastName,")
                        End If

                        If dt.Columns.Contains("Fax") = True Then
                            If Not IsDBNull(dt.Rows(intRowCnt).Item("Fax")) Then
                                customer.fax = dt.Rows(intRowCnt).Item("Fax")
                            End If
                        Else
                            If intRowCnt = 0 Then sb.Append("Fax,")
                        End If

                        ' The missing-column list is written only while handling row index 0,
                        ' inside that row's transaction. If row 0 is skipped for a zero code, no
                        ' list is written at all.
                        If intRowCnt = 0 Then WriteErrorDescription(sb, CustomTableName, con, trans, TransDateTime)
                        ' Saves the changes to the existing record, still inside the row's
                        ' transaction, which is committed after the Try ends.
                        customer.Update()

                    Catch ex As CustomerNotFoundException
                        ' The option is read again here to choose how the new customer's code is
                        ' produced, matching the choice made for the lookup.
                        If Val(Util.GetOptionParameter1(DShopaidOptions.AllOptions.OTHOPTIONS, "StoreCodeInCustomer", False, Nothing, Nothing, Nothing)) = 1 Then
                            ' The raw cell is converted to Integer, so "0042" becomes 42. A
                            ' non-integer code such as "12abc" passed the Val check, but here it
                            ' raises an exception that the outer handler logs.
                            custcode = CType(dt.Rows(intRowCnt).Item("customercode"), Integer)
                        Else
                            ' Generates the next code from the current maximum in Customers, read
                            ' within the row's transaction: a last code of 250 gives 251. The
                            ' import code is kept only as the alternate code.
                            custcode = Util.GetLastCode("Customers", "Customercode", Nothing, con, trans) + 1
                        End If
                        ' A fresh record replaces whatever the failed lookup left in customer.
                        customer = New Fennoren.DShopaid.Data4Sql.Customer(con, trans)
                        ' Clears any names the Try block appended for row 0 before the exception,
                        ' so each missing column is listed only once below.
                        If intRowCnt = 0 Then sb = New StringBuilder
                        custrans = New Fennoren.DShopaid.Data4Sql.CustomerTrans(con, trans)
                        With customer
                            .Customercode = custcode
                            custrans.Customercode = custcode
                            ' Stores the first day of the transaction month: a Transdate read as
                            ' 15 March 2012 gives "01/03/12", with "/" replaced by the culture's
                            ' date separator. An unparsable Transdate raises an exception that
                            ' aborts the import.
                            custrans.MonthOfStatistics = Format(CDate(Transdate), "01/MM/yy")

                            ' Keeps the code exactly as given in the import, leading zeros
                            ' included, whichever option chose the customer code.
                            .Alternatecode = CType(dt.Rows(intRowCnt)("CustomerCode"), String)

                            ' Unlike the update path, the insert path checks that the CustomerName
                            ' column exists before reading it.
                            If dt.Columns.Contains("CustomerName") = True Then
                                If Not IsDBNull(dt.Rows(intRowCnt).Item("CustomerName")) Then
                                    customer.CustomerName = dt.Rows(intRowCnt).Item("CustomerName")
                                End If
                            End If

                            ' The insert path repeats the same field copies as the update path, so
                            ' a new column mapping must be added in both places to keep them in
                            ' step.
                            If dt.Columns.Contains("allowcredit") = True Then
                                If Not IsDBNull(dt.Rows(intRowCnt).Item("Allowcredit")) Then
                                    customer.Allowcredit = dt.Rows(intRowCnt).Item("allowcredit")
                                End If
                            Else
                                If intRowCnt = 0 Then sb.Append("Allowcredit,")
                            End If

                            If dt.Columns.Contains("CAAddress1") = True Then
                                If Not IsDBNull(dt.Rows(intRowCnt).Item("CAaddress1")) Then
                                    customer.Address1 = dt.Rows(intRowCnt).Item("CAAddress1")
                                End If
                            Else
                                If intRowCnt = 0 Then sb.Append("CAaddress1,")
                            End If

                            If dt.Columns.Contains("CAAddress2") = True Then
                                If Not IsDBNull(dt.Rows(intRowCnt).Item("CAAddress2")) Then
                                    customer.Address2 = dt.Rows(intRowCnt).Item("CAAddress2")
                                End If
                            Else
                                If intRowCnt = 0 Then sb.Append("CAAddress2,")
                            End If

                            If dt.Columns.Contains("CAaddress3") = True Then
                                If Not IsDBNull(dt.Rows(intRowCnt).Item("CAaddress3")) Then
                                    customer.Address3 = dt.Rows(intRowCnt).Item("CAaddress3")
                                End If
                            Else
                                If intRowCnt = 0 Then sb.Append("CAaddress3,")
                            End If

                            If dt.Columns.Contains("CApincode") = True Then
                                If Not IsDBNull(dt.Rows(intRowCnt).Item("CAPincode")) Then
                                    customer.Pincode = dt.Rows(intRowCnt).Item("CApincode")
                                End If
                            Else
                                If intRowCnt = 0 Then sb.Append("CApincode,")
                            End If

                            If dt.Columns.Contains("CAMobile") = True Then
                                If Not IsDBNull(dt.Rows(intRowCnt).Item("CAMobile")) Then
                                    customer.CPPhone = dt.Rows(intRowCnt).Item("CAMobile")
                                End If
                            Else
                                If intRowCnt = 0 Then sb.Append("CAMobile,")
                            End If

                            If dt.Columns.Contains("Password") = True Then
                                If Not IsDBNull(dt.Rows(intRowCnt).Item("Password")) Then
                                    customer.WebPassword = dt.Rows(intRowCnt).Item("password")
                                End If
                            Else
                                If intRowCnt = 0 Then sb.Append("password,")
                            End If

                            If dt.Columns.Contains("CreatedDate") = True Then
                                If Not IsDBNull(dt.Rows(intRowCnt).Item("CreatedDate")) Then
                                    customer.CreationDate = dt.Rows(intRowCnt).Item("CreatedDate")
                                End If
                            Else
                                If intRowCnt = 0 Then sb.Append("CreatedDate,")
                            End If

                            If dt.Columns.Contains("ModifiedDate") = True Then
                                If Not IsDBNull(dt.Rows(intRowCnt).Item("ModifiedDate")) Then
                                    customer.ModifiedDate = dt.Rows(intRowCnt).Item("ModifiedDate")
                                End If
                            Else
                                If intRowCnt = 0 Then sb.Append("ModifiedDate,")
                            End If

                            If dt.Columns.Contains("Gender") = True Then
                                If Not IsDBNull(dt.Rows(intRowCnt).Item("Gender")) Then
                                    customer.Sex = dt.Rows(intRowCnt).Item("Gender")
                                End If
                            Else
                                If intRowCnt = 0 Then sb.Append("Gender,")
                            End If

                            If dt.Columns.Contains("CALandLine") = True Then
                                If Not IsDBNull(dt.Rows(intRowCnt).Item("CALandLine")) Then
                                    customer.Phone = dt.Rows(intRowCnt).Item("CALandLine")
                                End If
                            Else
                                If intRowCnt = 0 Then sb.Append("CALandLine,")
                            End If

                            If dt.Columns.Contains("CAEmail") = True Then
                                If Not IsDBNull(dt.Rows(intRowCnt).Item("CAEmail")) Then
                                    customer.Email = dt.Rows(intRowCnt).Item("CAEmail")
                                End If
                            Else
                                If intRowCnt = 0 Then sb.Append("CAEmail,")
                            End If

                            If dt.Columns.Contains("CreditLimit") = True Then
                                If Not IsDBNull(dt.Rows(intRowCnt).Item("CreditLimit")) Then
                                    customer.Creditlimit = dt.Rows(intRowCnt).Item("CreditLimit")
                                End If
                            Else
                                If intRowCnt = 0 Then sb.Append("CreditLimit,")
                            End If

                            If dt.Columns.Contains("CreditDays") = True Then
                                If Not IsDBNull(dt.Rows(intRowCnt).Item("CreditDays")) Then
                                    ' Same Val conversion as on the update path: "30 days" becomes
                                    ' 30.
                                    customer.Creditdays = Val(dt.Rows(intRowCnt).Item("CreditDays"))
                                End If
                            Else
                                If intRowCnt = 0 Then sb.Append("CreditDays,")
                            End If

                            If dt.Columns.Contains("IsActive") = True Then
                                If Not IsDBNull(dt.Rows(intRowCnt).Item("IsActive")) Then
                                    customer.IsActive = dt.Rows(intRowCnt).Item("IsActive")
                                End If
                            Else
                                If intRowCnt = 0 Then sb.Append("IsActive,")
                            End If

                            If dt.Columns.Contains("DateOfBirth") = True Then
                                If Not IsDBNull(dt.Rows(intRowCnt).Item("DateOfBirth")) Then
                                    customer.DateOfBirth = dt.Rows(intRowCnt).Item("DateOfBirth")
                                End If
                            Else
                                If intRowCnt = 0 Then sb.Append("DateOfBirth,")
                            End If

                            If dt.Columns.Contains("DateOfAnniversary") = True Then
                                If Not IsDBNull(dt.Rows(intRowCnt).Item("DateOfAnniversary")) Then
                                    customer.AnniversaryDate = dt.Rows(intRowCnt).Item("DateOfAnniversary")
                                End If
                            Else
                                If intRowCnt = 0 Then sb.Append("DateOfAnniversary,")
                            End If

                            If dt.Columns.Contains("ModifiedUser") = True Then
                                If Not IsDBNull(dt.Rows(intRowCnt).Item("ModifiedUser")) Then
                                    customer.ModifiedByUser = dt.Rows(intRowCnt).Item("ModifiedUser")
                                End If
                            Else
                                If intRowCnt = 0 Then sb.Append("ModifiedUser,")
                            End If

                            If dt.Columns.Contains("Discountpercent") = True Then
                                If Not IsDBNull(dt.Rows(intRowCnt).Item("Discountpercent")) Then
                                    customer.Discountpercent = dt.Rows(intRowCnt).Item("Discountpercent")
                                End If
                            Else
                                If intRowCnt = 0 Then sb.Append("Discountpercent,")
                            End If

                            If dt.Columns.Contains("CSTNumber") = True Then
                                If Not IsDBNull(dt.Rows(intRowCnt).Item("CSTNumber")) Then
                                    customer.CSTNumber = dt.Rows(intRowCnt).Item("CSTNumber")
                                End If
                            Else
                                If intRowCnt = 0 Then sb.Append("CSTNumber,")
                            End If

                            If dt.Columns.Contains("Dlnumber") = True Then
                                If Not IsDBNull(dt.Rows(intRowCnt).Item("Dlnumber")) Then
                                    customer.Dlnumber = dt.Rows(intRowCnt).Item("Dlnumber")
                                End If
                            Else
                                If intRowCnt = 0 Then sb.Append("Dlnumber,")
                            End If

                            If dt.Columns.Contains("Dlnumber1") = True Then
                                If Not IsDBNull(dt.Rows(intRowCnt).Item("Dlnumber1")) Then
                                    customer.Dlnumber1 = dt.Rows(intRowCnt).Item("Dlnumber1")
                                End If
                            Else
                                If intRowCnt = 0 Then sb.Append("Dlnumber1,")
                            End If

                            If dt.Columns.Contains("Tinnumber") = True Then
                                If Not IsDBNull(dt.Rows(intRowCnt).Item("Tinnumber")) Then
                                    customer.Tinnumber = dt.Rows(intRowCnt).Item("Tinnumber")
                                End If
                            Else
                                If intRowCnt = 0 Then sb.Append("Tinnumber,")
                            End If

                            ' New customers are likewise always allowed billing.
                            customer.AllowBilling = True

                            If dt.Columns.Contains("IsInsuranceCompany") = True Then
                                If Not IsDBNull(dt.Rows(intRowCnt).Item("IsInsuranceCompany")) Then
                                    customer.IsInsuranceCompany = dt.Rows(intRowCnt).Item("IsInsuranceCompany")
                                End If
                            Else
                                If intRowCnt = 0 Then sb.Append("IsInsuranceCompany,")
                            End If

                            If dt.Columns.Contains("FirstName") = True Then
                                If Not IsDBNull(dt.Rows(intRowCnt).Item("FirstName")) Then
                                    ' As on the update path, these three name columns overwrite
                                    ' one another in InsuranceCompanyCode, so LastName wins when
                                    ' all three are present.
                                    customer.InsuranceCompanyCode = dt.Rows(intRowCnt).Item("FirstName")
                                End If
                            Else
                                If intRowCnt = 0 Then sb.Append("FirstName,")
                            End If

                            If dt.Columns.Contains("MiddleName") = True Then
                                If Not IsDBNull(dt.Rows(intRowCnt).Item("MiddleName")) Then
                                    customer.InsuranceCompanyCode = dt.Rows(intRowCnt).Item("MiddleName")
                                End If
                            Else
                                If intRowCnt = 0 Then sb.Append("MiddleName,")
                            End If

                            If dt.Columns.Contains("LastName") = True Then
                                If Not IsDBNull(dt.Rows(intRowCnt).Item("LastName")) Then
                                    customer.InsuranceCompanyCode = dt.Rows(intRowCnt).Item("LastName")
                                End If
                            Else
                                If intRowCnt = 0 Then sb.Append("LastName,")
                            End If

                            If dt.Columns.Contains("Fax") = True Then
                                If Not IsDBNull(dt.Rows(intRowCnt).Item("Fax")) Then
                                    customer.fax = dt.Rows(intRowCnt).Item("Fax")
                                End If
                            Else
                                If intRowCnt = 0 Then sb.Append("Fax,")
                            End If

                            ' The missing-column list for a first row that turned out to be new is
                            ' written here, after sb was reset above.
                            If intRowCnt = 0 Then WriteErrorDescription(sb, CustomTableName, con, trans, TransDateTime)
                            ' The customer is saved before its statistics record, and both saves
                            ' use the same row transaction, so they commit or roll back together.
                            customer.Update()
                            ' Saves the CustomerTrans record carrying the new code and the month
                            ' computed above.
                            custrans.Update()
                        End With
                    End Try
                    ' Both the update and the insert path reach this commit. Any other exception
                    ' skips it and goes straight to the outer handler.
                    trans.Commit()
                    ' Clearing trans stops the outer handler from rolling back a transaction that
                    ' has already been committed.
                    trans = Nothing
                End If
                ' Logs rows skipped for a zero code, naming the customer. It runs outside any row
                ' transaction and passes Nothing for the transaction.
                If Val(dt.Rows(intRowCnt).Item("customercode")) = 0 Then UpdateErrorDescInSyncErrorLog(con, Nothing, ErrorType.Master, CustomTableName, "CustomerImport : CustomerCode is Invalid Or Empty For CustomerName : " & dt.Rows(intRowCnt).Item("CustomerName"), TransDateTime)
            Next
            ' True means the loop finished; rows skipped for a zero code do not change the result.
            Return True
        Catch ex As Exception
            ' The full exception detail is logged with no transaction before the rollback. It goes
            ' under the Customer table label, with the given TransDateTime.
            UpdateErrorDescInSyncErrorLog(con, Nothing, ErrorType.Master, CustomTableName, Util.FormatErrorMessage(ex, ErrorMsgFormat.Detailed), TransDateTime)
            ' Rolls back only the row in progress; rows committed earlier stay, and the remaining
            ' rows are not processed.
            If Not trans Is Nothing Then trans.Rollback()
            ' False tells the caller that the import stopped early and that only the rows before
            ' the failing one were saved.
            Return False
        End Try
    End Function
End Class
