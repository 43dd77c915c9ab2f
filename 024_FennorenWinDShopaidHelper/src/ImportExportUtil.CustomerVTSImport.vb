Imports System.Data
Imports System.Text
Imports System.IO.Compression
Imports System.Data.SqlClient
Imports Fennoren.DShopaid
Imports System.Web
Imports Fennoren.Win.DShopaid.InwardCopies
Imports DevExpress.XtraEditors

Partial Public Class ImportExportUtil

#Region ".........Import Routines List"

    ''' <summary>
    ''' Imports each row of dt as a Customer record, one database transaction per row. It
    ''' returns True when every row is committed, which includes a dt with no rows. On the first
    ''' failure it stops, logs the error, rolls back only the row in progress and returns False.
    ''' Rows committed before that row stay in the database. When TransDateTime is omitted it is
    ''' midnight of 1 January 0001 (DateTime.MinValue), and that value is passed to both log
    ''' writers unchanged.
    ''' </summary>
    Private Function CustomerVTSImport(ByVal dt As DataTable, ByVal Transdate As String, _
                                                ByVal con As IDbConnection, ByVal trans As IDbTransaction, _
                                                                Optional ByVal TransDateTime As DateTime = #12:00:00 AM#) As Boolean
        ' Reassigned on every row, either loaded by code or newly created, so no field values
        ' carry over from one row to the next.
        Dim cust As Data4Sql.Customer
        ' Only set for customers not yet in the database; existing customers get no
        ' CustomerTrans row here.
        Dim custtrans As Data4Sql.CustomerTrans
        ' Serves as both the index into dt.Rows and the first-row test that controls the
        ' missing-column note and when it is written. It counts from zero, so row 0 is the first
        ' row of dt. The handler below does not read it, so the position of the failing row is not
        ' part of what gets logged or shown.
        Dim reccount As Integer
        ' Collects the names of optional columns absent from dt, each followed by a comma, for
        ' example "OldCode,Fax,". It is filled only while reccount is 0, because every row has
        ' the same set of columns.
        Dim msg As New StringBuilder
        ' Used as the table label in both the missing-column note and the error log.
        Dim tablename As String = "Customer"

        ' One Try wraps the whole loop, so any exception ends the import instead of skipping
        ' only the failing row.
        Try
            ' Rows are handled in table order. An empty table skips the loop, writes no
            ' missing-column note and returns True.
            For reccount = 0 To dt.Rows.Count - 1
                ' The trans argument is replaced here by a fresh transaction for each row, so
                ' a failure undoes only the row in progress.
                trans = con.BeginTransaction
                ' This inner block only decides whether cust is loaded or created. Both branches
                ' bind cust to this row's connection and transaction, so every property set below
                ' and the final Update run inside the transaction that is committed or rolled back
                ' for this row alone.
                Try
                    ' Looks up an existing customer by code. Single quotes in the code are
                    ' doubled so the value stays one string literal in the filter; O'Neil
                    ' becomes O''Neil. The column is named "customercode" here and
                    ' "CustomerCode" below; DataRow falls back to a case-insensitive match, so
                    ' both read the same column.
                    cust = New Data4Sql.Customer("CustomerCode='" & dt.Rows(reccount)("customercode").ToString().Replace("'", "''") & "'", _
                                             con, trans, True)
                Catch ex1 As CustomerNotFoundException
                    ' Reached only through CustomerNotFoundException. Any other exception from
                    ' the lookup goes to the outer handler and ends the import.
                    cust = New Data4Sql.Customer(con, trans)
                    ' Built on the same connection and transaction as cust and saved before this
                    ' branch ends. The variable is assigned nowhere else, so a value left over
                    ' from an earlier row is never saved again for a later row.
                    custtrans = New Data4Sql.CustomerTrans(con, trans)

                    ' A code that is not numeric throws InvalidCastException here and ends the
                    ' whole import, even though the lookup above accepts any text.
                    cust.Customercode = CType(dt.Rows(reccount)("CustomerCode"), Integer)
                    ' Converts the same cell a second time, so the new customer and its
                    ' CustomerTrans row carry the same integer code. Transdate is parsed only on
                    ' this branch. A Transdate that cannot be read as a date therefore ends the
                    ' import only when some row has a code not yet stored; a run that only updates
                    ' existing customers never parses it.
                    custtrans.Customercode = CType(dt.Rows(reccount)("CustomerCode"), Integer)
                    ' Yields the first day of the month of Transdate. Transdate is parsed with
                    ' the current culture, and the date is built from its year and month, so
                    ' 15 March 2024 gives 1 March 2024 whatever the culture's date order.
                    custtrans.MonthOfStatistics = New Date(CType(Transdate, Date).Year, CType(Transdate, Date).Month, 1)
                    ' Written inside the row's transaction before the customer itself is
                    ' saved. If this row fails later, the rollback removes the CustomerTrans
                    ' row as well.
                    custtrans.Update()
                End Try
                ' CustomerName is read without checking that the column exists; dt must
                ' contain it or every row fails with an ArgumentException. A null name leaves
                ' the stored name, or the new record's default, unchanged.
                If Not IsDBNull(dt.Rows(reccount)("CustomerName")) Then cust.Customername = dt.Rows(reccount)("CustomerName")

                ' Every optional column below follows one rule. If the column exists and the
                ' cell is not null, its value overwrites the property. Otherwise the property
                ' keeps what was loaded, or the default of a new record. Values are converted
                ' late-bound, so a cell that does not convert to the property's type throws
                ' and ends the import.
                If dt.Columns.Contains("OldCode") Then
                    ' Each cell comes out of the row as Object and is assigned straight to a typed
                    ' property, which compiles only with Option Strict Off. The conversion to the
                    ' property's type is done at run time by the Visual Basic runtime, one cell at
                    ' a time.
                    If Not IsDBNull(dt.Rows(reccount)("OldCode")) Then cust.Oldcode = dt.Rows(reccount)("OldCode")
                Else
                    ' Recorded for the first row only, so each missing column is listed once
                    ' however many rows there are.
                    If reccount = 0 Then msg.Append("OldCode,")
                End If
                ' Contains gives the same answer for every row, so only the note depends on
                ' reccount. The assignment on the next line still runs for each row.
                If dt.Columns.Contains("Abbreviation") Then
                    ' The IsDBNull test must come first. A null cell would otherwise reach the
                    ' property as DBNull.Value, which the runtime cannot convert to types such as
                    ' String, Integer or Date, and the whole import would stop on that row.
                    If Not IsDBNull(dt.Rows(reccount)("Abbreviation")) Then cust.Abbreviation = dt.Rows(reccount)("Abbreviation")
                Else
                    ' Names go into msg in the order these checks run, so with OldCode and
                    ' Abbreviation both absent the note begins "OldCode,Abbreviation,". The
                    ' trailing comma after the last name is kept.
                    If reccount = 0 Then msg.Append("Abbreviation,")
                End If
                ' Address1 to Address3 and Pincode are overwritten further down by CAAddress1
                ' to CAAddress3 and CAPincode whenever those hold data.
                If dt.Columns.Contains("Address1") Then
                    ' For example, with Address1 "12 Main Road" and CAAddress1 null in the same
                    ' row, "12 Main Road" is what gets saved. If CAAddress1 also holds "Flat 4",
                    ' then "Flat 4" replaces it before Update.
                    If Not IsDBNull(dt.Rows(reccount)("Address1")) Then cust.Address1 = dt.Rows(reccount)("Address1")
                Else
                    ' Noted even when CAAddress1 is present and supplies the address, since each
                    ' of the two names is checked and reported on its own.
                    If reccount = 0 Then msg.Append("Address1,")
                End If
                ' Each of Address1 to Address3 is settled on its own. A row can therefore keep
                ' Address1 from the Address1 column and take Address2 from CAAddress2 when only
                ' CAAddress2 holds data for the second line.
                If dt.Columns.Contains("Address2") Then
                    If Not IsDBNull(dt.Rows(reccount)("Address2")) Then cust.Address2 = dt.Rows(reccount)("Address2")
                Else
                    If reccount = 0 Then msg.Append("Address2,")
                End If
                If dt.Columns.Contains("Address3") Then
                    If Not IsDBNull(dt.Rows(reccount)("Address3")) Then cust.Address3 = dt.Rows(reccount)("Address3")
                Else
                    If reccount = 0 Then msg.Append("Address3,")
                End If
                ' State has no counterpart among the second-name columns further down, so this
                ' check is the only way dt can set it.
                If dt.Columns.Contains("State") Then
                    If Not IsDBNull(dt.Rows(reccount)("State")) Then cust.State = dt.Rows(reccount)("State")
                Else
                    If reccount = 0 Then msg.Append("State,")
                End If
                If dt.Columns.Contains("Pincode") Then
                    ' A Pincode cell that fails to convert throws here, before CAPincode is
                    ' reached, even if CAPincode would have supplied a usable value for the same
                    ' row.
                    If Not IsDBNull(dt.Rows(reccount)("Pincode")) Then cust.Pincode = dt.Rows(reccount)("Pincode")
                Else
                    If reccount = 0 Then msg.Append("Pincode,")
                End If
                ' Overwritten further down by CALandLine whenever that column holds data.
                If dt.Columns.Contains("Phone") Then
                    ' If both Phone and CALandLine hold data, CALandLine wins. If only Phone does,
                    ' Phone is saved. If neither does, a loaded customer keeps its stored phone.
                    If Not IsDBNull(dt.Rows(reccount)("Phone")) Then cust.Phone = dt.Rows(reccount)("Phone")
                Else
                    If reccount = 0 Then msg.Append("Phone,")
                End If
                If dt.Columns.Contains("Fax") Then
                    If Not IsDBNull(dt.Rows(reccount)("Fax")) Then cust.Fax = dt.Rows(reccount)("Fax")
                Else
                    If reccount = 0 Then msg.Append("Fax,")
                End If
                ' Overwritten further down by CAEmail whenever that column holds data.
                If dt.Columns.Contains("Email") Then
                    ' A row whose Email cell is null but whose CAEmail cell holds data ends with
                    ' the CAEmail value, the same as if Email had held data too.
                    If Not IsDBNull(dt.Rows(reccount)("Email")) Then cust.Email = dt.Rows(reccount)("Email")
                Else
                    If reccount = 0 Then msg.Append("Email,")
                End If
                ' Contains and the row indexer both find a column whatever its case. A column
                ' named CustomerType therefore passes this check and is read by the next line.
                If dt.Columns.Contains("Customertype") Then
                    If Not IsDBNull(dt.Rows(reccount)("Customertype")) Then cust.Customertype = dt.Rows(reccount)("Customertype")
                Else
                    If reccount = 0 Then msg.Append("Customertype,")
                End If
                If dt.Columns.Contains("Companycode") Then
                    If Not IsDBNull(dt.Rows(reccount)("Companycode")) Then cust.Companycode = dt.Rows(reccount)("Companycode")
                Else
                    If reccount = 0 Then msg.Append("Companycode,")
                End If
                If dt.Columns.Contains("Allowcredit") Then
                    ' If Allowcredit is a Boolean property, a text cell of "True" or "False"
                    ' converts. Numeric text also converts: "0" gives False and any other number
                    ' gives True. Any other text throws.
                    If Not IsDBNull(dt.Rows(reccount)("Allowcredit")) Then cust.Allowcredit = dt.Rows(reccount)("Allowcredit")
                Else
                    If reccount = 0 Then msg.Append("Allowcredit,")
                End If
                If dt.Columns.Contains("Creditissued") Then
                    If Not IsDBNull(dt.Rows(reccount)("Creditissued")) Then cust.Creditissued = dt.Rows(reccount)("Creditissued")
                Else
                    If reccount = 0 Then msg.Append("Creditissued,")
                End If
                If dt.Columns.Contains("Creditlimit") Then
                    ' A number outside the range of the property's type throws OverflowException,
                    ' which the outer handler treats like any other failure: the row is rolled
                    ' back and the import stops.
                    If Not IsDBNull(dt.Rows(reccount)("Creditlimit")) Then cust.Creditlimit = dt.Rows(reccount)("Creditlimit")
                Else
                    If reccount = 0 Then msg.Append("Creditlimit,")
                End If
                If dt.Columns.Contains("Discountpercent") Then
                    ' The percentage is stored as given. Nothing here checks that it lies between
                    ' 0 and 100, so a cell of 150 is assigned unchanged if the property's type can
                    ' hold it.
                    If Not IsDBNull(dt.Rows(reccount)("Discountpercent")) Then cust.Discountpercent = dt.Rows(reccount)("Discountpercent")
                Else
                    If reccount = 0 Then msg.Append("Discountpercent,")
                End If
                If dt.Columns.Contains("Doctorcode") Then
                    If Not IsDBNull(dt.Rows(reccount)("Doctorcode")) Then cust.Doctorcode = dt.Rows(reccount)("Doctorcode")
                Else
                    If reccount = 0 Then msg.Append("Doctorcode,")
                End If
                If dt.Columns.Contains("Doordelivery") Then
                    If Not IsDBNull(dt.Rows(reccount)("Doordelivery")) Then cust.Doordelivery = dt.Rows(reccount)("Doordelivery")
                Else
                    If reccount = 0 Then msg.Append("Doordelivery,")
                End If
                If dt.Columns.Contains("Creditaccount") Then
                    If Not IsDBNull(dt.Rows(reccount)("Creditaccount")) Then cust.Creditaccount = dt.Rows(reccount)("Creditaccount")
                Else
                    If reccount = 0 Then msg.Append("Creditaccount,")
                End If
                If dt.Columns.Contains("Creditcardnumber") Then
                    If Not IsDBNull(dt.Rows(reccount)("Creditcardnumber")) Then cust.Creditcardnumber = dt.Rows(reccount)("Creditcardnumber")
                Else
                    If reccount = 0 Then msg.Append("Creditcardnumber,")
                End If
                If dt.Columns.Contains("Cardtype") Then
                    If Not IsDBNull(dt.Rows(reccount)("Cardtype")) Then cust.Cardtype = dt.Rows(reccount)("Cardtype")
                Else
                    If reccount = 0 Then msg.Append("Cardtype,")
                End If
                If dt.Columns.Contains("Areacode") Then
                    If Not IsDBNull(dt.Rows(reccount)("Areacode")) Then cust.Areacode = dt.Rows(reccount)("Areacode")
                Else
                    If reccount = 0 Then msg.Append("Areacode,")
                End If
                If dt.Columns.Contains("Officephone") Then
                    ' Officephone is separate from Phone, and neither CALandLine nor CAMobile
                    ' writes to it.
                    If Not IsDBNull(dt.Rows(reccount)("Officephone")) Then cust.Officephone = dt.Rows(reccount)("Officephone")
                Else
                    If reccount = 0 Then msg.Append("Officephone,")
                End If
                If dt.Columns.Contains("Title") Then
                    If Not IsDBNull(dt.Rows(reccount)("Title")) Then cust.Title = dt.Rows(reccount)("Title")
                Else
                    If reccount = 0 Then msg.Append("Title,")
                End If
                If dt.Columns.Contains("Alternatecode") Then
                    ' Alternatecode is only stored. The customer is still found by CustomerCode at
                    ' the top of the loop and never by this value.
                    If Not IsDBNull(dt.Rows(reccount)("Alternatecode")) Then cust.Alternatecode = dt.Rows(reccount)("Alternatecode")
                Else
                    If reccount = 0 Then msg.Append("Alternatecode,")
                End If
                If dt.Columns.Contains("Categorycode") Then
                    If Not IsDBNull(dt.Rows(reccount)("Categorycode")) Then cust.Categorycode = dt.Rows(reccount)("Categorycode")
                Else
                    If reccount = 0 Then msg.Append("Categorycode,")
                End If
                If dt.Columns.Contains("RateCategory") Then
                    If Not IsDBNull(dt.Rows(reccount)("RateCategory")) Then cust.RateCategory = dt.Rows(reccount)("RateCategory")
                Else
                    If reccount = 0 Then msg.Append("RateCategory,")
                End If
                If dt.Columns.Contains("Ratetype") Then
                    If Not IsDBNull(dt.Rows(reccount)("Ratetype")) Then cust.Ratetype = dt.Rows(reccount)("Ratetype")
                Else
                    If reccount = 0 Then msg.Append("Ratetype,")
                End If
                If dt.Columns.Contains("Citycode") Then
                    ' Codes such as Citycode and Areacode are copied as they are. This method does
                    ' not look them up in any other table.
                    If Not IsDBNull(dt.Rows(reccount)("Citycode")) Then cust.Citycode = dt.Rows(reccount)("Citycode")
                Else
                    If reccount = 0 Then msg.Append("Citycode,")
                End If
                If dt.Columns.Contains("Referencecode") Then
                    If Not IsDBNull(dt.Rows(reccount)("Referencecode")) Then cust.Referencecode = dt.Rows(reccount)("Referencecode")
                Else
                    If reccount = 0 Then msg.Append("Referencecode,")
                End If
                ' Overwritten further down by CreatedDate whenever that column holds data.
                If dt.Columns.Contains("Creationdate") Then
                    ' If Creationdate is a Date property and the cell holds text, the runtime
                    ' parses it with the current culture. The same text can then give different
                    ' dates on machines whose date order differs. A later non-null CreatedDate
                    ' replaces whatever this line assigns.
                    If Not IsDBNull(dt.Rows(reccount)("Creationdate")) Then cust.Creationdate = dt.Rows(reccount)("Creationdate")
                Else
                    If reccount = 0 Then msg.Append("Creationdate,")
                End If
                If dt.Columns.Contains("Accounttype") Then
                    If Not IsDBNull(dt.Rows(reccount)("Accounttype")) Then cust.Accounttype = dt.Rows(reccount)("Accounttype")
                Else
                    If reccount = 0 Then msg.Append("Accounttype,")
                End If
                If dt.Columns.Contains("Lastadmissiondate") Then
                    If Not IsDBNull(dt.Rows(reccount)("Lastadmissiondate")) Then cust.Lastadmissiondate = dt.Rows(reccount)("Lastadmissiondate")
                Else
                    If reccount = 0 Then msg.Append("Lastadmissiondate,")
                End If
                If dt.Columns.Contains("Lastadmissiontime") Then
                    ' Lastadmissiontime is read from its own column. It and Lastadmissiondate are
                    ' assigned separately and are never combined here.
                    If Not IsDBNull(dt.Rows(reccount)("Lastadmissiontime")) Then cust.Lastadmissiontime = dt.Rows(reccount)("Lastadmissiontime")
                Else
                    If reccount = 0 Then msg.Append("Lastadmissiontime,")
                End If
                If dt.Columns.Contains("Billtype") Then
                    If Not IsDBNull(dt.Rows(reccount)("Billtype")) Then cust.Billtype = dt.Rows(reccount)("Billtype")
                Else
                    If reccount = 0 Then msg.Append("Billtype,")
                End If
                If dt.Columns.Contains("LastBillNumber") Then
                    ' The last-bill fields are copied from dt as they are. Nothing here compares
                    ' them with bills already stored for the customer.
                    If Not IsDBNull(dt.Rows(reccount)("LastBillNumber")) Then cust.LastBillNumber = dt.Rows(reccount)("LastBillNumber")
                Else
                    If reccount = 0 Then msg.Append("LastBillNumber,")
                End If
                If dt.Columns.Contains("LastBillDate") Then
                    If Not IsDBNull(dt.Rows(reccount)("LastBillDate")) Then cust.LastBillDate = dt.Rows(reccount)("LastBillDate")
                Else
                    If reccount = 0 Then msg.Append("LastBillDate,")
                End If
                If dt.Columns.Contains("LastBillAmount") Then
                    If Not IsDBNull(dt.Rows(reccount)("LastBillAmount")) Then cust.LastBillAmount = dt.Rows(reccount)("LastBillAmount")
                Else
                    If reccount = 0 Then msg.Append("LastBillAmount,")
                End If
                If dt.Columns.Contains("Modeofpayment") Then
                    If Not IsDBNull(dt.Rows(reccount)("Modeofpayment")) Then cust.Modeofpayment = dt.Rows(reccount)("Modeofpayment")
                Else
                    If reccount = 0 Then msg.Append("Modeofpayment,")
                End If
                If dt.Columns.Contains("BankCode") Then
                    If Not IsDBNull(dt.Rows(reccount)("BankCode")) Then cust.BankCode = dt.Rows(reccount)("BankCode")
                Else
                    If reccount = 0 Then msg.Append("BankCode,")
                End If
                If dt.Columns.Contains("Bankaccountnumber") Then
                    If Not IsDBNull(dt.Rows(reccount)("Bankaccountnumber")) Then cust.Bankaccountnumber = dt.Rows(reccount)("Bankaccountnumber")
                Else
                    If reccount = 0 Then msg.Append("Bankaccountnumber,")
                End If
                If dt.Columns.Contains("Creditcardvaliditydate") Then
                    If Not IsDBNull(dt.Rows(reccount)("Creditcardvaliditydate")) Then cust.Creditcardvaliditydate = dt.Rows(reccount)("Creditcardvaliditydate")
                Else
                    If reccount = 0 Then msg.Append("Creditcardvaliditydate,")
                End If
                If dt.Columns.Contains("Salesmancode") Then
                    ' Salesmancode, CollectionSalesman and DeliverySalesman are three separate
                    ' columns and properties. Each is set only from its own column.
                    If Not IsDBNull(dt.Rows(reccount)("Salesmancode")) Then cust.Salesmancode = dt.Rows(reccount)("Salesmancode")
                Else
                    If reccount = 0 Then msg.Append("Salesmancode,")
                End If
                If dt.Columns.Contains("CollectionSalesman") Then
                    If Not IsDBNull(dt.Rows(reccount)("CollectionSalesman")) Then cust.CollectionSalesman = dt.Rows(reccount)("CollectionSalesman")
                Else
                    If reccount = 0 Then msg.Append("CollectionSalesman,")
                End If
                If dt.Columns.Contains("Creditdays") Then
                    ' If Creditdays is an Integer property and the cell holds 2.5, the runtime
                    ' rounds half to even and stores 2, while 3.5 gives 4.
                    If Not IsDBNull(dt.Rows(reccount)("Creditdays")) Then cust.Creditdays = dt.Rows(reccount)("Creditdays")
                Else
                    If reccount = 0 Then msg.Append("Creditdays,")
                End If
                If dt.Columns.Contains("Dateofbirth") Then
                    If Not IsDBNull(dt.Rows(reccount)("Dateofbirth")) Then cust.Dateofbirth = dt.Rows(reccount)("Dateofbirth")
                Else
                    If reccount = 0 Then msg.Append("Dateofbirth,")
                End If
                ' Overwritten further down by Gender whenever that column holds data.
                If dt.Columns.Contains("Sex") Then
                    ' For example, Sex "F" with Gender null saves "F". If Gender also holds "M",
                    ' then "M" is saved, because the Gender check runs later.
                    If Not IsDBNull(dt.Rows(reccount)("Sex")) Then cust.Sex = dt.Rows(reccount)("Sex")
                Else
                    If reccount = 0 Then msg.Append("Sex,")
                End If
                If dt.Columns.Contains("Tinnumber") Then
                    If Not IsDBNull(dt.Rows(reccount)("Tinnumber")) Then cust.Tinnumber = dt.Rows(reccount)("Tinnumber")
                Else
                    If reccount = 0 Then msg.Append("Tinnumber,")
                End If
                If dt.Columns.Contains("Transactionid") Then
                    ' Transactionid is set from dt like any other field. It has no link to the
                    ' trans object used for this row.
                    If Not IsDBNull(dt.Rows(reccount)("Transactionid")) Then cust.Transactionid = dt.Rows(reccount)("Transactionid")
                Else
                    If reccount = 0 Then msg.Append("Transactionid,")
                End If
                If dt.Columns.Contains("Roombedno") Then
                    If Not IsDBNull(dt.Rows(reccount)("Roombedno")) Then cust.Roombedno = dt.Rows(reccount)("Roombedno")
                Else
                    If reccount = 0 Then msg.Append("Roombedno,")
                End If
                If dt.Columns.Contains("Customerloyalty") Then
                    If Not IsDBNull(dt.Rows(reccount)("Customerloyalty")) Then cust.Customerloyalty = dt.Rows(reccount)("Customerloyalty")
                Else
                    If reccount = 0 Then msg.Append("Customerloyalty,")
                End If
                If dt.Columns.Contains("Dlnumber") Then
                    ' Dlnumber1 further down is a separate property. A value here does not fill
                    ' it, and the reverse holds too.
                    If Not IsDBNull(dt.Rows(reccount)("Dlnumber")) Then cust.Dlnumber = dt.Rows(reccount)("Dlnumber")
                Else
                    If reccount = 0 Then msg.Append("Dlnumber,")
                End If
                If dt.Columns.Contains("Remarks") Then
                    If Not IsDBNull(dt.Rows(reccount)("Remarks")) Then cust.Remarks = dt.Rows(reccount)("Remarks")
                Else
                    If reccount = 0 Then msg.Append("Remarks,")
                End If
                If dt.Columns.Contains("ContactPerson") Then
                    If Not IsDBNull(dt.Rows(reccount)("ContactPerson")) Then cust.ContactPerson = dt.Rows(reccount)("ContactPerson")
                Else
                    If reccount = 0 Then msg.Append("ContactPerson,")
                End If
                ' Overwritten further down by CAMobile whenever that column holds data.
                If dt.Columns.Contains("CPPhone") Then
                    ' If CPPhone holds data and CAMobile is null, CPPhone is saved. If CAMobile
                    ' holds data as well, the CAMobile value replaces it before Update.
                    If Not IsDBNull(dt.Rows(reccount)("CPPhone")) Then cust.CPPhone = dt.Rows(reccount)("CPPhone")
                Else
                    If reccount = 0 Then msg.Append("CPPhone,")
                End If
                If dt.Columns.Contains("isActive") Then
                    If Not IsDBNull(dt.Rows(reccount)("isActive")) Then cust.isActive = dt.Rows(reccount)("isActive")
                Else
                    If reccount = 0 Then msg.Append("isActive,")
                End If
                If dt.Columns.Contains("CustomerUniversalCode") Then
                    ' Stored only, since the lookup at the top of the loop uses CustomerCode. Two
                    ' rows with the same CustomerCode update one customer. The first row commits,
                    ' and the second finds that committed record and overwrites each property for
                    ' which it has a non-null cell.
                    If Not IsDBNull(dt.Rows(reccount)("CustomerUniversalCode")) Then cust.CustomerUniversalCode = dt.Rows(reccount)("CustomerUniversalCode")
                Else
                    If reccount = 0 Then msg.Append("CustomerUniversalCode,")
                End If
                If dt.Columns.Contains("ReturnAdjustmentMode") Then
                    If Not IsDBNull(dt.Rows(reccount)("ReturnAdjustmentMode")) Then cust.ReturnAdjustmentMode = dt.Rows(reccount)("ReturnAdjustmentMode")
                Else
                    If reccount = 0 Then msg.Append("ReturnAdjustmentMode,")
                End If
                ' ModifiedDate is checked again further down with the same outcome. If the
                ' column is absent, its name appears twice in the note.
                If dt.Columns.Contains("ModifiedDate") Then
                    If Not IsDBNull(dt.Rows(reccount)("ModifiedDate")) Then cust.ModifiedDate = dt.Rows(reccount)("ModifiedDate")
                Else
                    If reccount = 0 Then msg.Append("ModifiedDate,")
                End If
                If dt.Columns.Contains("CreatedbyUser") Then
                    ' The user names come from dt. This code does not put the current user into
                    ' CreatedbyUser or ModifiedbyUser.
                    If Not IsDBNull(dt.Rows(reccount)("CreatedbyUser")) Then cust.CreatedbyUser = dt.Rows(reccount)("CreatedbyUser")
                Else
                    If reccount = 0 Then msg.Append("CreatedbyUser,")
                End If
                If dt.Columns.Contains("ModifiedbyUser") Then
                    If Not IsDBNull(dt.Rows(reccount)("ModifiedbyUser")) Then cust.ModifiedbyUser = dt.Rows(reccount)("ModifiedbyUser")
                Else
                    If reccount = 0 Then msg.Append("ModifiedbyUser,")
                End If
                If dt.Columns.Contains("ValidSeries") Then
                    If Not IsDBNull(dt.Rows(reccount)("ValidSeries")) Then cust.ValidSeries = dt.Rows(reccount)("ValidSeries")
                Else
                    If reccount = 0 Then msg.Append("ValidSeries,")
                End If
                If dt.Columns.Contains("MaxNoOfBillsAllowed") Then
                    ' Each limit is copied without any check against the customer's existing bills
                    ' or against the other limit fields.
                    If Not IsDBNull(dt.Rows(reccount)("MaxNoOfBillsAllowed")) Then cust.MaxNoOfBillsAllowed = dt.Rows(reccount)("MaxNoOfBillsAllowed")
                Else
                    If reccount = 0 Then msg.Append("MaxNoOfBillsAllowed,")
                End If
                If dt.Columns.Contains("DeductPerInExpDamage") Then
                    If Not IsDBNull(dt.Rows(reccount)("DeductPerInExpDamage")) Then cust.DeductPerInExpDamage = dt.Rows(reccount)("DeductPerInExpDamage")
                Else
                    If reccount = 0 Then msg.Append("DeductPerInExpDamage,")
                End If
                If dt.Columns.Contains("MaxValueInSingleBill") Then
                    If Not IsDBNull(dt.Rows(reccount)("MaxValueInSingleBill")) Then cust.MaxValueInSingleBill = dt.Rows(reccount)("MaxValueInSingleBill")
                Else
                    If reccount = 0 Then msg.Append("MaxValueInSingleBill,")
                End If
                If dt.Columns.Contains("MaxValueInSingleDC") Then
                    If Not IsDBNull(dt.Rows(reccount)("MaxValueInSingleDC")) Then cust.MaxValueInSingleDC = dt.Rows(reccount)("MaxValueInSingleDC")
                Else
                    If reccount = 0 Then msg.Append("MaxValueInSingleDC,")
                End If
                If dt.Columns.Contains("MaxNoOfDCAllowed") Then
                    If Not IsDBNull(dt.Rows(reccount)("MaxNoOfDCAllowed")) Then cust.MaxNoOfDCAllowed = dt.Rows(reccount)("MaxNoOfDCAllowed")
                Else
                    If reccount = 0 Then msg.Append("MaxNoOfDCAllowed,")
                End If
                If dt.Columns.Contains("DeliverySalesman") Then
                    If Not IsDBNull(dt.Rows(reccount)("DeliverySalesman")) Then cust.DeliverySalesman = dt.Rows(reccount)("DeliverySalesman")
                Else
                    If reccount = 0 Then msg.Append("DeliverySalesman,")
                End If
                If dt.Columns.Contains("ExpiryDamageRateMode") Then
                    If Not IsDBNull(dt.Rows(reccount)("ExpiryDamageRateMode")) Then cust.ExpiryDamageRateMode = dt.Rows(reccount)("ExpiryDamageRateMode")
                Else
                    If reccount = 0 Then msg.Append("ExpiryDamageRateMode,")
                End If
                If dt.Columns.Contains("ExpiryDamageLessPercentage") Then
                    If Not IsDBNull(dt.Rows(reccount)("ExpiryDamageLessPercentage")) Then cust.ExpiryDamageLessPercentage = dt.Rows(reccount)("ExpiryDamageLessPercentage")
                Else
                    If reccount = 0 Then msg.Append("ExpiryDamageLessPercentage,")
                End If
                If dt.Columns.Contains("DLExpiryDate") Then
                    ' Stored as given. The method does not compare it with Transdate or with
                    ' LicenseIssueDate.
                    If Not IsDBNull(dt.Rows(reccount)("DLExpiryDate")) Then cust.DLExpiryDate = dt.Rows(reccount)("DLExpiryDate")
                Else
                    If reccount = 0 Then msg.Append("DLExpiryDate,")
                End If
                If dt.Columns.Contains("ProductLevelFreeSchemes") Then
                    If Not IsDBNull(dt.Rows(reccount)("ProductLevelFreeSchemes")) Then cust.ProductLevelFreeSchemes = dt.Rows(reccount)("ProductLevelFreeSchemes")
                Else
                    If reccount = 0 Then msg.Append("ProductLevelFreeSchemes,")
                End If
                If dt.Columns.Contains("AdvanceChequeForPurchases") Then
                    If Not IsDBNull(dt.Rows(reccount)("AdvanceChequeForPurchases")) Then cust.AdvanceChequeForPurchases = dt.Rows(reccount)("AdvanceChequeForPurchases")
                Else
                    If reccount = 0 Then msg.Append("AdvanceChequeForPurchases,")
                End If
                If dt.Columns.Contains("CustomerMode") Then
                    If Not IsDBNull(dt.Rows(reccount)("CustomerMode")) Then cust.CustomerMode = dt.Rows(reccount)("CustomerMode")
                Else
                    If reccount = 0 Then msg.Append("CustomerMode,")
                End If
                If dt.Columns.Contains("CSTType") Then
                    If Not IsDBNull(dt.Rows(reccount)("CSTType")) Then cust.CSTType = dt.Rows(reccount)("CSTType")
                Else
                    If reccount = 0 Then msg.Append("CSTType,")
                End If
                If dt.Columns.Contains("Dlnumber1") Then
                    If Not IsDBNull(dt.Rows(reccount)("Dlnumber1")) Then cust.Dlnumber1 = dt.Rows(reccount)("Dlnumber1")
                Else
                    If reccount = 0 Then msg.Append("Dlnumber1,")
                End If
                If dt.Columns.Contains("CSTNumber") Then
                    If Not IsDBNull(dt.Rows(reccount)("CSTNumber")) Then cust.CSTNumber = dt.Rows(reccount)("CSTNumber")
                Else
                    If reccount = 0 Then msg.Append("CSTNumber,")
                End If
                If dt.Columns.Contains("OrderCommission") Then
                    ' The four commission columns map one to one onto four properties. A null in
                    ' one of them leaves only that one property unchanged.
                    If Not IsDBNull(dt.Rows(reccount)("OrderCommission")) Then cust.OrderCommission = dt.Rows(reccount)("OrderCommission")
                Else
                    If reccount = 0 Then msg.Append("OrderCommission,")
                End If
                If dt.Columns.Contains("DeliveryCommission") Then
                    If Not IsDBNull(dt.Rows(reccount)("DeliveryCommission")) Then cust.DeliveryCommission = dt.Rows(reccount)("DeliveryCommission")
                Else
                    If reccount = 0 Then msg.Append("DeliveryCommission,")
                End If
                If dt.Columns.Contains("DelayedCommission") Then
                    If Not IsDBNull(dt.Rows(reccount)("DelayedCommission")) Then cust.DelayedCommission = dt.Rows(reccount)("DelayedCommission")
                Else
                    If reccount = 0 Then msg.Append("DelayedCommission,")
                End If
                If dt.Columns.Contains("PaymentCommission") Then
                    If Not IsDBNull(dt.Rows(reccount)("PaymentCommission")) Then cust.PaymentCommission = dt.Rows(reccount)("PaymentCommission")
                Else
                    If reccount = 0 Then msg.Append("PaymentCommission,")
                End If
                If dt.Columns.Contains("Tngstnumber") Then
                    If Not IsDBNull(dt.Rows(reccount)("Tngstnumber")) Then cust.Tngstnumber = dt.Rows(reccount)("Tngstnumber")
                Else
                    If reccount = 0 Then msg.Append("Tngstnumber,")
                End If
                If dt.Columns.Contains("Vatdealertype") Then
                    If Not IsDBNull(dt.Rows(reccount)("Vatdealertype")) Then cust.Vatdealertype = dt.Rows(reccount)("Vatdealertype")
                Else
                    If reccount = 0 Then msg.Append("Vatdealertype,")
                End If
                If dt.Columns.Contains("PackageType") Then
                    If Not IsDBNull(dt.Rows(reccount)("PackageType")) Then cust.PackageType = dt.Rows(reccount)("PackageType")
                Else
                    If reccount = 0 Then msg.Append("PackageType,")
                End If
                If dt.Columns.Contains("CheckCreditDaysToStopBill") Then
                    If Not IsDBNull(dt.Rows(reccount)("CheckCreditDaysToStopBill")) Then cust.CheckCreditDaysToStopBill = dt.Rows(reccount)("CheckCreditDaysToStopBill")
                Else
                    If reccount = 0 Then msg.Append("CheckCreditDaysToStopBill,")
                End If
                If dt.Columns.Contains("IsQuotationAvailable") Then
                    If Not IsDBNull(dt.Rows(reccount)("IsQuotationAvailable")) Then cust.IsQuotationAvailable = dt.Rows(reccount)("IsQuotationAvailable")
                Else
                    If reccount = 0 Then msg.Append("IsQuotationAvailable,")
                End If
                ' Whatever this assigns is replaced by True before the record is saved.
                If dt.Columns.Contains("AllowBilling") Then
                    If Not IsDBNull(dt.Rows(reccount)("AllowBilling")) Then cust.AllowBilling = dt.Rows(reccount)("AllowBilling")
                Else
                    ' Even though AllowBilling is forced to True further down, an absent
                    ' AllowBilling column is still listed in the note.
                    If reccount = 0 Then msg.Append("AllowBilling,")
                End If
                If dt.Columns.Contains("LastReceiptNo") Then
                    ' Receipt fields, like the bill fields above, are copied from dt without
                    ' reference to receipts already stored.
                    If Not IsDBNull(dt.Rows(reccount)("LastReceiptNo")) Then cust.LastReceiptNo = dt.Rows(reccount)("LastReceiptNo")
                Else
                    If reccount = 0 Then msg.Append("LastReceiptNo,")
                End If
                If dt.Columns.Contains("LastReceiptDate") Then
                    If Not IsDBNull(dt.Rows(reccount)("LastReceiptDate")) Then cust.LastReceiptDate = dt.Rows(reccount)("LastReceiptDate")
                Else
                    If reccount = 0 Then msg.Append("LastReceiptDate,")
                End If
                If dt.Columns.Contains("LastReceiptAmount") Then
                    If Not IsDBNull(dt.Rows(reccount)("LastReceiptAmount")) Then cust.LastReceiptAmount = dt.Rows(reccount)("LastReceiptAmount")
                Else
                    If reccount = 0 Then msg.Append("LastReceiptAmount,")
                End If
                If dt.Columns.Contains("LicenseIssueDate") Then
                    If Not IsDBNull(dt.Rows(reccount)("LicenseIssueDate")) Then cust.LicenseIssueDate = dt.Rows(reccount)("LicenseIssueDate")
                Else
                    If reccount = 0 Then msg.Append("LicenseIssueDate,")
                End If
                If dt.Columns.Contains("BillTrackAckDueDays") Then
                    If Not IsDBNull(dt.Rows(reccount)("BillTrackAckDueDays")) Then cust.BillTrackAckDueDays = dt.Rows(reccount)("BillTrackAckDueDays")
                Else
                    If reccount = 0 Then msg.Append("BillTrackAckDueDays,")
                End If
                If dt.Columns.Contains("WebPassword") Then
                    If Not IsDBNull(dt.Rows(reccount)("WebPassword")) Then cust.WebPassword = dt.Rows(reccount)("WebPassword")
                Else
                    If reccount = 0 Then msg.Append("WebPassword,")
                End If
                If dt.Columns.Contains("BillMessage") Then
                    If Not IsDBNull(dt.Rows(reccount)("BillMessage")) Then cust.BillMessage = dt.Rows(reccount)("BillMessage")
                Else
                    If reccount = 0 Then msg.Append("BillMessage,")
                End If
                If dt.Columns.Contains("BillDeliveryMode") Then
                    If Not IsDBNull(dt.Rows(reccount)("BillDeliveryMode")) Then cust.BillDeliveryMode = dt.Rows(reccount)("BillDeliveryMode")
                Else
                    If reccount = 0 Then msg.Append("BillDeliveryMode,")
                End If
                If dt.Columns.Contains("TransportCode") Then
                    If Not IsDBNull(dt.Rows(reccount)("TransportCode")) Then cust.TransportCode = dt.Rows(reccount)("TransportCode")
                Else
                    If reccount = 0 Then msg.Append("TransportCode,")
                End If
                If dt.Columns.Contains("IsSalesRep") Then
                    If Not IsDBNull(dt.Rows(reccount)("IsSalesRep")) Then cust.IsSalesRep = dt.Rows(reccount)("IsSalesRep")
                Else
                    If reccount = 0 Then msg.Append("IsSalesRep,")
                End If
                If dt.Columns.Contains("NoOfTimesBillPrint") Then
                    If Not IsDBNull(dt.Rows(reccount)("NoOfTimesBillPrint")) Then cust.NoOfTimesBillPrint = dt.Rows(reccount)("NoOfTimesBillPrint")
                Else
                    If reccount = 0 Then msg.Append("NoOfTimesBillPrint,")
                End If
                If dt.Columns.Contains("SalesReturnDiscountPercentage") Then
                    If Not IsDBNull(dt.Rows(reccount)("SalesReturnDiscountPercentage")) Then cust.SalesReturnDiscountPercentage = dt.Rows(reccount)("SalesReturnDiscountPercentage")
                Else
                    If reccount = 0 Then msg.Append("SalesReturnDiscountPercentage,")
                End If
                If dt.Columns.Contains("NoOfClaimsAllowedPerMonth") Then
                    If Not IsDBNull(dt.Rows(reccount)("NoOfClaimsAllowedPerMonth")) Then cust.NoOfClaimsAllowedPerMonth = dt.Rows(reccount)("NoOfClaimsAllowedPerMonth")
                Else
                    If reccount = 0 Then msg.Append("NoOfClaimsAllowedPerMonth,")
                End If
                If dt.Columns.Contains("PriorDueDays") Then
                    If Not IsDBNull(dt.Rows(reccount)("PriorDueDays")) Then cust.PriorDueDays = dt.Rows(reccount)("PriorDueDays")
                Else
                    If reccount = 0 Then msg.Append("PriorDueDays,")
                End If
                If dt.Columns.Contains("ExhaustingDate") Then
                    If Not IsDBNull(dt.Rows(reccount)("ExhaustingDate")) Then cust.ExhaustingDate = dt.Rows(reccount)("ExhaustingDate")
                Else
                    If reccount = 0 Then msg.Append("ExhaustingDate,")
                End If
                If dt.Columns.Contains("IsCompany") Then
                    If Not IsDBNull(dt.Rows(reccount)("IsCompany")) Then cust.IsCompany = dt.Rows(reccount)("IsCompany")
                Else
                    If reccount = 0 Then msg.Append("IsCompany,")
                End If
                If dt.Columns.Contains("ReverseOverdueBillDiscount") Then
                    If Not IsDBNull(dt.Rows(reccount)("ReverseOverdueBillDiscount")) Then cust.ReverseOverdueBillDiscount = dt.Rows(reccount)("ReverseOverdueBillDiscount")
                Else
                    If reccount = 0 Then msg.Append("ReverseOverdueBillDiscount,")
                End If
                If dt.Columns.Contains("ChequePostDateLimit") Then
                    If Not IsDBNull(dt.Rows(reccount)("ChequePostDateLimit")) Then cust.ChequePostDateLimit = dt.Rows(reccount)("ChequePostDateLimit")
                Else
                    If reccount = 0 Then msg.Append("ChequePostDateLimit,")
                End If
                If dt.Columns.Contains("BankDetails") Then
                    If Not IsDBNull(dt.Rows(reccount)("BankDetails")) Then cust.BankDetails = dt.Rows(reccount)("BankDetails")
                Else
                    If reccount = 0 Then msg.Append("BankDetails,")
                End If
                If dt.Columns.Contains("DiscountForExciseDuty") Then
                    If Not IsDBNull(dt.Rows(reccount)("DiscountForExciseDuty")) Then cust.DiscountForExciseDuty = dt.Rows(reccount)("DiscountForExciseDuty")
                Else
                    If reccount = 0 Then msg.Append("DiscountForExciseDuty,")
                End If
                If dt.Columns.Contains("AddPercentageInBill") Then
                    ' AddPercentageInBill and DefaultAddPercentage are set independently. A null
                    ' in one neither clears nor derives the other.
                    If Not IsDBNull(dt.Rows(reccount)("AddPercentageInBill")) Then cust.AddPercentageInBill = dt.Rows(reccount)("AddPercentageInBill")
                Else
                    If reccount = 0 Then msg.Append("AddPercentageInBill,")
                End If
                If dt.Columns.Contains("DefaultAddPercentage") Then
                    If Not IsDBNull(dt.Rows(reccount)("DefaultAddPercentage")) Then cust.DefaultAddPercentage = dt.Rows(reccount)("DefaultAddPercentage")
                Else
                    If reccount = 0 Then msg.Append("DefaultAddPercentage,")
                End If
                If dt.Columns.Contains("BankPincode") Then
                    ' BankPincode is independent of Pincode and CAPincode, and neither of those
                    ' columns writes to it.
                    If Not IsDBNull(dt.Rows(reccount)("BankPincode")) Then cust.BankPincode = dt.Rows(reccount)("BankPincode")
                Else
                    If reccount = 0 Then msg.Append("BankPincode,")
                End If
                If dt.Columns.Contains("BankStation") Then
                    If Not IsDBNull(dt.Rows(reccount)("BankStation")) Then cust.BankStation = dt.Rows(reccount)("BankStation")
                Else
                    If reccount = 0 Then msg.Append("BankStation,")
                End If
                If dt.Columns.Contains("DefaultProductDiscount") Then
                    If Not IsDBNull(dt.Rows(reccount)("DefaultProductDiscount")) Then cust.DefaultProductDiscount = dt.Rows(reccount)("DefaultProductDiscount")
                Else
                    If reccount = 0 Then msg.Append("DefaultProductDiscount,")
                End If
                If dt.Columns.Contains("ExpiryAdjustmentMode") Then
                    ' ExpiryAdjustmentMode, ExpiryCreditnoteMode and ExpiryDamageRateMode each
                    ' come from their own column. None of them is derived from another here.
                    If Not IsDBNull(dt.Rows(reccount)("ExpiryAdjustmentMode")) Then cust.ExpiryAdjustmentMode = dt.Rows(reccount)("ExpiryAdjustmentMode")
                Else
                    If reccount = 0 Then msg.Append("ExpiryAdjustmentMode,")
                End If
                If dt.Columns.Contains("ExpiryCreditnoteMode") Then
                    If Not IsDBNull(dt.Rows(reccount)("ExpiryCreditnoteMode")) Then cust.ExpiryCreditnoteMode = dt.Rows(reccount)("ExpiryCreditnoteMode")
                Else
                    If reccount = 0 Then msg.Append("ExpiryCreditnoteMode,")
                End If
                ' Overwritten further down by DateOfAnniversary whenever that column holds
                ' data.
                If dt.Columns.Contains("AnniversaryDate") Then
                    If Not IsDBNull(dt.Rows(reccount)("AnniversaryDate")) Then cust.AnniversaryDate = dt.Rows(reccount)("AnniversaryDate")
                Else
                    If reccount = 0 Then msg.Append("AnniversaryDate,")
                End If
                If dt.Columns.Contains("AllowSMS") Then
                    If Not IsDBNull(dt.Rows(reccount)("AllowSMS")) Then cust.AllowSMS = dt.Rows(reccount)("AllowSMS")
                Else
                    If reccount = 0 Then msg.Append("AllowSMS,")
                End If
                ' From here on, the columns use a second set of names and map onto properties
                ' already filled above. Because these come later, they take precedence
                ' whenever both names are present with data.
                If dt.Columns.Contains("CAAddress1") Then
                    ' A CAAddress1 cell that fails to convert throws here, after Address1 has
                    ' already been assigned. The row is then rolled back, so neither value is
                    ' saved.
                    If Not IsDBNull(dt.Rows(reccount)("CAAddress1")) Then cust.Address1 = dt.Rows(reccount)("CAAddress1")
                Else
                    ' Missing second-name columns are noted too. A table with only the first set
                    ' of names gets every later name except ModifiedDate in its note, because
                    ' ModifiedDate belongs to both sets.
                    If reccount = 0 Then msg.Append("CAAddress1,")
                End If
                If dt.Columns.Contains("CAAddress2") Then
                    If Not IsDBNull(dt.Rows(reccount)("CAAddress2")) Then cust.Address2 = dt.Rows(reccount)("CAAddress2")
                Else
                    If reccount = 0 Then msg.Append("CAAddress2,")
                End If
                If dt.Columns.Contains("CAAddress3") Then
                    If Not IsDBNull(dt.Rows(reccount)("CAAddress3")) Then cust.Address3 = dt.Rows(reccount)("CAAddress3")
                Else
                    If reccount = 0 Then msg.Append("CAAddress3,")
                End If
                If dt.Columns.Contains("CAPincode") Then
                    ' Replaces the Pincode value only when this cell is non-null. A null CAPincode
                    ' leaves what Pincode set, or the stored or default value if Pincode was also
                    ' absent or null.
                    If Not IsDBNull(dt.Rows(reccount)("CAPincode")) Then cust.Pincode = dt.Rows(reccount)("CAPincode")
                Else
                    If reccount = 0 Then msg.Append("CAPincode,")
                End If
                If dt.Columns.Contains("CAMobile") Then
                    ' CAMobile writes to CPPhone, not to Phone. Phone can only be replaced by
                    ' CALandLine.
                    If Not IsDBNull(dt.Rows(reccount)("CAMobile")) Then cust.CPPhone = dt.Rows(reccount)("CAMobile")
                Else
                    If reccount = 0 Then msg.Append("CAMobile,")
                End If
                If dt.Columns.Contains("CreatedDate") Then
                    ' A null CreatedDate leaves Creationdate as set above, or as loaded. Only a
                    ' non-null cell replaces it.
                    If Not IsDBNull(dt.Rows(reccount)("CreatedDate")) Then cust.Creationdate = dt.Rows(reccount)("CreatedDate")
                Else
                    If reccount = 0 Then msg.Append("CreatedDate,")
                End If
                ' Assigns the same value as the ModifiedDate check above.
                If dt.Columns.Contains("ModifiedDate") Then
                    If Not IsDBNull(dt.Rows(reccount)("ModifiedDate")) Then cust.ModifiedDate = dt.Rows(reccount)("ModifiedDate")
                Else
                    ' With a table that holds only CustomerCode and CustomerName, every optional
                    ' name is listed, and ModifiedDate appears once for each of its two checks.
                    If reccount = 0 Then msg.Append("ModifiedDate,")
                End If
                If dt.Columns.Contains("CAEmail") Then
                    ' CAEmail writes to the same Email property that the Email column fills above,
                    ' so when both hold data the CAEmail value is the one saved.
                    If Not IsDBNull(dt.Rows(reccount)("CAEmail")) Then cust.Email = dt.Rows(reccount)("CAEmail")
                Else
                    If reccount = 0 Then msg.Append("CAEmail,")
                End If
                If dt.Columns.Contains("CALandLine") Then
                    ' CALandLine replaces Phone only when this cell is non-null. Officephone is
                    ' left as it is.
                    If Not IsDBNull(dt.Rows(reccount)("CALandLine")) Then cust.Phone = dt.Rows(reccount)("CALandLine")
                Else
                    If reccount = 0 Then msg.Append("CALandLine,")
                End If
                If dt.Columns.Contains("Gender") Then
                    ' Gender writes to the Sex property, so the Sex column's value is kept only
                    ' when Gender is absent or null.
                    If Not IsDBNull(dt.Rows(reccount)("Gender")) Then cust.Sex = dt.Rows(reccount)("Gender")
                Else
                    If reccount = 0 Then msg.Append("Gender,")
                End If
                If dt.Columns.Contains("DateOfAnniversary") Then
                    ' DateOfAnniversary writes to the AnniversaryDate property. For example,
                    ' AnniversaryDate set and DateOfAnniversary null keeps the AnniversaryDate
                    ' value; both set saves the DateOfAnniversary value.
                    If Not IsDBNull(dt.Rows(reccount)("DateOfAnniversary")) Then cust.AnniversaryDate = dt.Rows(reccount)("DateOfAnniversary")
                Else
                    ' This is the last name that can enter the note. If row 0 throws anywhere
                    ' before the note is written, the import ends with no missing-column note,
                    ' since later rows never append to msg or call the writer.
                    If reccount = 0 Then msg.Append("DateOfAnniversary,")
                End If
                ' Placed after all column mapping so that every imported customer can be
                ' billed, whatever an AllowBilling column in dt says.
                cust.AllowBilling = True

                ' The missing-column note is written once, using the first row's transaction,
                ' before that row is saved. The note is complete at this point because every
                ' column check has already run for row 0.
                If reccount = 0 Then WriteErrorDescription(msg, tablename, con, trans, TransDateTime)
                ' Saves the customer within this row's transaction. For a new customer this
                ' comes after the CustomerTrans row written earlier.
                cust.Update()
                ' The customer, any new CustomerTrans row and the work done with this
                ' transaction become permanent together; a failure on a later row cannot undo
                ' them.
                trans.Commit()
                ' Cleared after the commit. If the next BeginTransaction fails, the handler
                ' below then finds no transaction to roll back.
                trans = Nothing
            Next
            ' Reached only when every row has committed, and trans is then Nothing. On this path
            ' the transaction the caller passed in has not been committed or rolled back by this
            ' method. trans is passed ByVal and each row replaces it before use, and with an empty
            ' dt it is never touched.
            Return True
        Catch ex As Exception
            ' Logs the failure under the Master error type with the table label and full error
            ' detail. This happens before the current row is rolled back, and no transaction
            ' is passed to the logging call.
            UpdateErrorDescInSyncErrorLog(con, _
                                          Nothing, _
                                          ErrorType.Master, _
                                          tablename, _
                                          Util.FormatErrorMessage(ex, ErrorMsgFormat.Detailed), _
                                          TransDateTime)
            ' trans is Nothing when the failure came between a commit and the next
            ' BeginTransaction. Otherwise only the row in progress is undone.
            If Not trans Is Nothing Then trans.Rollback()
            ' Shows the same detailed message to the user, and the import does not return
            ' until the dialog is dismissed.
            XtraMessageBox.Show(Util.FormatErrorMessage(ex, ErrorMsgFormat.Detailed), msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
            ' Tells the caller the import stopped early. Rows before the failing one remain
            ' committed, so a rerun finds them by code and updates them instead of creating
            ' them again.
            Return False
        End Try
    End Function


#End Region

End Class
