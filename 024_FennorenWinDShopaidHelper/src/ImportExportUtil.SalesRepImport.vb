Option Strict Off
Option Explicit On

Imports System.Text
Imports System.Data.SqlClient

Imports Fennoren.Win.Shopaid4Sql
Imports Fennoren.Win.Shopaid
Imports Fennoren.Win.ShopaidExceptions
Imports Fennoren.Win.DShopaid.InwardCopies
Imports Fennoren.Win.DShopaid.Billcopies

Imports System.Management
Imports FarPoint.CalcEngine
Imports FarPoint.Win.Spread
Imports FarPoint.Excel


Imports System.Web
Imports ICSharpCode.SharpZipLib.Zip
Imports ICSharpCode.SharpZipLib.Core

Imports Upd = Fennoren.DShopaid.Data4Sql
Imports Shopaid = Fennoren.Win.Shopaid
Imports DsmShopaid = Fennoren.Win.DShopaid
Imports wsUtils = Fennoren.Utilities
Imports wsWinUtils = Fennoren.Win.Utilities
Imports Fennoren.Win.ShopaidCalc4Sql


Partial Public Class ImportExportUtil

#Region "SalesrepImport"
    ''' <summary>
    ''' Imports each row of dt as a sales rep and returns True once every row is saved. Each row
    ''' runs in its own transaction, and the trans argument is replaced by that new transaction. On
    ''' the first exception the loop stops, the error goes to the sync error log and the result is
    ''' False. Rows committed before the failing row stay saved. An empty table writes nothing, not
    ''' even the error description, and returns True.
    ''' </summary>
    Private Function SalesrepImport(ByVal dt As DataTable, ByVal Transdate As String, ByVal con As System.Data.IDbConnection, ByVal trans As System.Data.IDbTransaction, Optional ByVal TransDateTime As Date = #12:00:00 AM#) As Boolean
        Dim i As Integer
        Dim strProductcode As String
        ' Collects the names of absent columns for the report written at the end of row 0. Rows
        ' after the first never append, so its content is settled once row 0 has been checked.
        Dim str As New StringBuilder
        ' ocuur and ocuur1 are scratch flags reused by every column block, and their roles are not
        ' fixed. In the Salesmanname block ocuur holds column presence and ocuur1 holds the
        ' non-null test, while from Abbreviation on the two swap. Read each block on its own
        ' before changing it.
        Dim ocuur As Boolean
        Dim ocuur1 As Boolean
        ' The same label is passed both to the missing-column report and to the sync error log
        ' entry, so both records from one import carry it.
        Dim Salesrepimp As String = "SalesRep"
        ' Marks the span between BeginTransaction and Commit of the current row. The handler at
        ' the end rolls back only while this is True.
        Dim rowTransOpen As Boolean = False

        ' Any exception from any row lands in the single handler at the end. For example, a table
        ' with no SalesManCode column fails on row 0 when the where clause reads that cell, before
        ' any transaction opens. Nothing is rolled back, the error is logged and the method
        ' returns False. DataRow lookups by name ignore case when the name is unique, which is why
        ' Salesmancode and SalesManCode reach the same column.
        Try
            ' Missing columns are detected only while i is 0. The columns are the same for every
            ' row, so each missing name is recorded exactly once.
            For i = 0 To dt.Rows.Count - 1

                ' Single quotes in the code are doubled so the value stays inside the quoted
                ' literal, for example a code of A'B gives SalesManCode = 'A''B'.
                Dim cwheresal As String = "SalesManCode = '" & Replace(dt.Rows(i)("Salesmancode").ToString(), "'", "''") & "'"

                ' objSalesRep is assigned on every path that reaches the field copies: by the
                ' lookup when the code exists, or by the two-argument constructor in the handler
                ' below. Any other outcome leaves the loop through the outer handler.
                Dim objSalesRep As Fennoren.DShopaid.Data4Sql.SalesRep
                ' Filled only for a rep that did not exist before, to add its statistics row.
                Dim objSalesRepTrans As Fennoren.DShopaid.Data4Sql.SalesRepTrans

                ' The transaction opens before the lookup so that the lookup, a new statistics row
                ' and the rep update commit together at the end of this row.
                trans = con.BeginTransaction()
                ' Set right after the transaction starts, so any failure from the lookup through
                ' the commit is rolled back. Because trans is passed ByVal, the caller's own
                ' variable keeps its reference. The transaction the caller passed in is
                ' overwritten here and is neither committed nor rolled back by this method.
                rowTransOpen = True
                ' If the table holds the same code twice, the first row creates the rep and
                ' commits it. The second row then finds it here and overwrites every field for
                ' which it supplies a value, so the later row wins.
                Try
                    ' Only SalesRepNotFoundException leads to creating a new rep. Any other lookup
                    ' error goes to the outer handler and ends the import.
                    objSalesRep = New Fennoren.DShopaid.Data4Sql.SalesRep(cwheresal, con, trans, False)
                Catch ex As Fennoren.DShopaid.SalesRepNotFoundException
                    ' A null code reaches the where clause as an empty string through ToString,
                    ' but here it is DBNull. Converting it implicitly to String throws, which ends
                    ' the import at this row.
                    strProductcode = dt.Rows(i)("SalesManCode")
                    ' The new rep receives the same connection and transaction as the failed
                    ' lookup. Its fields start as the constructor leaves them until the copies
                    ' below fill them in.
                    objSalesRep = New Fennoren.DShopaid.Data4Sql.SalesRep(con, trans)
                    ' For a new rep the code must convert to Integer. A non-numeric code throws
                    ' here and stops the whole import, while an existing rep is matched as text in
                    ' the where clause.
                    objSalesRep.Salesmancode = CInt(dt.Rows(i)("SalesManCode"))

                    ' Only a rep that the lookup did not find gets a statistics row. A rep found
                    ' by the lookup gets none from this method.
                    objSalesRepTrans = New Fennoren.DShopaid.Data4Sql.SalesRepTrans(con, trans)
                    With objSalesRepTrans
                        ' This value comes straight from the cell and is converted implicitly to
                        ' the property's type. It does not reuse the Integer that CInt produced
                        ' for the rep.
                        .Salesmancode = dt.Rows(i)("SalesManCode")
                        ' The day is fixed to 01 and the month and two-digit year come from
                        ' TransDateTime, so any day of a month gives the same value. If the caller
                        ' omits TransDateTime, the default #12:00:00 AM# is day 1 of month 1 of
                        ' year 1, which gives 01/01/01.
                        .MonthOfStatistics = Format(TransDateTime, "01/MM/yy")
                        ' The statistics row is saved right away, inside this row's transaction.
                        ' It is committed only if the rep update further down also succeeds.
                        .Update()
                    End With
                End Try
                ' Each block below follows the same rule. A present column with a non-null value
                ' is copied onto the rep. A null leaves the rep's current value unchanged. An
                ' absent column adds its name to str, but only on the first row.
                ocuur = dt.Columns.Contains("Salesmanname")
                If ocuur = True Then
                    ' This row's value is copied even if it is an empty string. The same holds for
                    ' every field up to MobileNumber.
                    ocuur1 = Not IsDBNull(dt.Rows(i)("Salesmanname"))
                    ' With Option Strict Off, each cell value is converted implicitly to the
                    ' property's type here and in every assignment below. A value that cannot
                    ' convert throws, rolls back this row and ends the import.
                    If ocuur1 = True Then objSalesRep.Salesmanname = dt.Rows(i)("Salesmanname")
                Else
                    ' Reached only when the column is absent from the table. On row 0 its name
                    ' goes into the report, and on later rows nothing happens.
                    ocuur1 = (i = 0)
                    If ocuur1 = True Then str.Append("Salesmanname,")
                End If
                ' From here to the end of the field list, ocuur1 holds column presence and ocuur
                ' holds the non-null test, the reverse of the Salesmanname block.
                ocuur1 = dt.Columns.Contains("Abbreviation")
                If ocuur1 = True Then
                    ocuur = Not IsDBNull(dt.Rows(i)("Abbreviation"))
                    If ocuur = True Then objSalesRep.Abbreviation = dt.Rows(i)("Abbreviation")
                Else
                    ocuur1 = (i = 0)
                    If ocuur1 = True Then str.Append("Abbreviation,")
                End If
                ' The address lines are copied one by one. A row with Address1 filled and Address2
                ' null changes only the first line and keeps the stored second line.
                ocuur1 = dt.Columns.Contains("Address1")
                If ocuur1 = True Then
                    ocuur = Not IsDBNull(dt.Rows(i)("Address1"))
                    If ocuur = True Then objSalesRep.Address1 = dt.Rows(i)("Address1")
                Else
                    ocuur1 = (i = 0)
                    If ocuur1 = True Then str.Append("Address1,")
                End If
                ocuur1 = dt.Columns.Contains("Address2")
                If ocuur1 = True Then
                    ocuur = Not IsDBNull(dt.Rows(i)("Address2"))
                    If ocuur = True Then objSalesRep.Address2 = dt.Rows(i)("Address2")
                Else
                    ocuur1 = (i = 0)
                    If ocuur1 = True Then str.Append("Address2,")
                End If
                ocuur1 = dt.Columns.Contains("Address3")
                If ocuur1 = True Then
                    ocuur = Not IsDBNull(dt.Rows(i)("Address3"))
                    If ocuur = True Then objSalesRep.Address3 = dt.Rows(i)("Address3")
                Else
                    ocuur1 = (i = 0)
                    If ocuur1 = True Then str.Append("Address3,")
                End If
                ocuur1 = dt.Columns.Contains("Citycode")
                If ocuur1 = True Then
                    ocuur = Not IsDBNull(dt.Rows(i)("Citycode"))
                    If ocuur = True Then objSalesRep.Citycode = dt.Rows(i)("Citycode")
                Else
                    ocuur1 = (i = 0)
                    If ocuur1 = True Then str.Append("Citycode,")
                End If
                ocuur1 = dt.Columns.Contains("State")
                If ocuur1 = True Then
                    ocuur = Not IsDBNull(dt.Rows(i)("State"))
                    If ocuur = True Then objSalesRep.State = dt.Rows(i)("State")
                Else
                    ocuur1 = (i = 0)
                    If ocuur1 = True Then str.Append("State,")
                End If
                ocuur1 = dt.Columns.Contains("Pincode")
                If ocuur1 = True Then
                    ocuur = Not IsDBNull(dt.Rows(i)("Pincode"))
                    If ocuur = True Then objSalesRep.Pincode = dt.Rows(i)("Pincode")
                Else
                    ocuur1 = (i = 0)
                    If ocuur1 = True Then str.Append("Pincode,")
                End If
                ocuur1 = dt.Columns.Contains("Phone")
                If ocuur1 = True Then
                    ocuur = Not IsDBNull(dt.Rows(i)("Phone"))
                    If ocuur = True Then objSalesRep.Phone = dt.Rows(i)("Phone")
                Else
                    ocuur1 = (i = 0)
                    If ocuur1 = True Then str.Append("Phone,")
                End If
                ocuur1 = dt.Columns.Contains("Email")
                If ocuur1 = True Then
                    ocuur = Not IsDBNull(dt.Rows(i)("Email"))
                    If ocuur = True Then objSalesRep.Email = dt.Rows(i)("Email")
                Else
                    ocuur1 = (i = 0)
                    If ocuur1 = True Then str.Append("Email,")
                End If
                ' Password has no blank test, so an empty text cell is copied into it. The later
                ' password fields, MobilePassword, WebAccessPassword and CashPickupPassword, skip
                ' a blank cell and keep their stored values.
                ocuur1 = dt.Columns.Contains("Password")
                If ocuur1 = True Then
                    ocuur = Not IsDBNull(dt.Rows(i)("Password"))
                    If ocuur = True Then objSalesRep.Password = dt.Rows(i)("Password")
                Else
                    ocuur1 = (i = 0)
                    If ocuur1 = True Then str.Append("Password,")
                End If
                ' CreationDate and ModifiedDate come only from the table. This method sets neither
                ' of them itself, so a table without these columns leaves both as the rep already
                ' had them, or as a new rep starts.
                ocuur1 = dt.Columns.Contains("CreationDate")
                If ocuur1 = True Then
                    ocuur = Not IsDBNull(dt.Rows(i)("CreationDate"))
                    If ocuur = True Then objSalesRep.CreationDate = dt.Rows(i)("CreationDate")
                Else
                    ocuur1 = (i = 0)
                    If ocuur1 = True Then str.Append("CreationDate,")
                End If
                ocuur1 = dt.Columns.Contains("ModifiedDate")
                If ocuur1 = True Then
                    ocuur = Not IsDBNull(dt.Rows(i)("ModifiedDate"))
                    If ocuur = True Then objSalesRep.ModifiedDate = dt.Rows(i)("ModifiedDate")
                Else
                    ocuur1 = (i = 0)
                    If ocuur1 = True Then str.Append("ModifiedDate,")
                End If
                ' The creating and modifying users are likewise taken only from the table, and no
                ' user is filled in by this method.
                ocuur1 = dt.Columns.Contains("CreatedbyUser")
                If ocuur1 = True Then
                    ocuur = Not IsDBNull(dt.Rows(i)("CreatedbyUser"))
                    If ocuur = True Then objSalesRep.CreatedbyUser = dt.Rows(i)("CreatedbyUser")
                Else
                    ocuur1 = (i = 0)
                    If ocuur1 = True Then str.Append("CreatedbyUser,")
                End If
                ocuur1 = dt.Columns.Contains("ModifiedbyUser")
                If ocuur1 = True Then
                    ocuur = Not IsDBNull(dt.Rows(i)("ModifiedbyUser"))
                    If ocuur = True Then objSalesRep.ModifiedbyUser = dt.Rows(i)("ModifiedbyUser")
                Else
                    ocuur1 = (i = 0)
                    If ocuur1 = True Then str.Append("ModifiedbyUser,")
                End If
                ' Unlike the flag columns further down, such as OrderEligible, isActive has no
                ' blank test. A blank text cell is handed to the property as it stands.
                ocuur1 = dt.Columns.Contains("isActive")
                If ocuur1 = True Then
                    ocuur = Not IsDBNull(dt.Rows(i)("isActive"))
                    If ocuur = True Then objSalesRep.isActive = dt.Rows(i)("isActive")
                Else
                    ocuur1 = (i = 0)
                    If ocuur1 = True Then str.Append("isActive,")
                End If
                ocuur1 = dt.Columns.Contains("MobileNumber")
                If ocuur1 = True Then
                    ocuur = Not IsDBNull(dt.Rows(i)("MobileNumber"))
                    If ocuur = True Then objSalesRep.MobileNumber = dt.Rows(i)("MobileNumber")
                Else
                    ocuur1 = (i = 0)
                    If ocuur1 = True Then str.Append("MobileNumber,")
                End If
                ' From here on, an empty string is also skipped, so blank cells in these columns
                ' keep the stored value instead of clearing it. The fields above this point do not
                ' skip blanks.
                ocuur1 = dt.Columns.Contains("OrderEligible")
                If ocuur1 = True Then
                    ocuur = Not IsDBNull(dt.Rows(i)("OrderEligible"))
                    ' The null check must come first so that the comparison with "" only ever sees
                    ' a real cell value.
                    If ocuur = True Then ocuur = dt.Rows(i)("OrderEligible") <> ""
                    ' A blank eligibility cell therefore cannot clear a stored flag. Only an
                    ' explicit value in the table changes it.
                    If ocuur = True Then objSalesRep.OrderEligible = dt.Rows(i)("OrderEligible")
                Else
                    ocuur1 = (i = 0)
                    If ocuur1 = True Then str.Append("OrderEligible,")
                End If
                ocuur1 = dt.Columns.Contains("DeliveryEligible")
                If ocuur1 = True Then
                    ocuur = Not IsDBNull(dt.Rows(i)("DeliveryEligible"))
                    If ocuur = True Then ocuur = dt.Rows(i)("DeliveryEligible") <> ""
                    If ocuur = True Then objSalesRep.DeliveryEligible = dt.Rows(i)("DeliveryEligible")
                Else
                    ocuur1 = (i = 0)
                    If ocuur1 = True Then str.Append("DeliveryEligible,")
                End If
                ocuur1 = dt.Columns.Contains("PaymentEligible")
                If ocuur1 = True Then
                    ocuur = Not IsDBNull(dt.Rows(i)("PaymentEligible"))
                    If ocuur = True Then ocuur = dt.Rows(i)("PaymentEligible") <> ""
                    If ocuur = True Then objSalesRep.PaymentEligible = dt.Rows(i)("PaymentEligible")
                Else
                    ocuur1 = (i = 0)
                    If ocuur1 = True Then str.Append("PaymentEligible,")
                End If
                ocuur1 = dt.Columns.Contains("OrderCommission")
                If ocuur1 = True Then
                    ocuur = Not IsDBNull(dt.Rows(i)("OrderCommission"))
                    If ocuur = True Then ocuur = dt.Rows(i)("OrderCommission") <> ""
                    ' For example, a text cell holding 2.5 passes both tests and is assigned. A
                    ' cell holding an empty string fails the second test, and the rep keeps its
                    ' stored commission.
                    If ocuur = True Then objSalesRep.OrderCommission = dt.Rows(i)("OrderCommission")
                Else
                    ocuur1 = (i = 0)
                    If ocuur1 = True Then str.Append("OrderCommission,")
                End If
                ocuur1 = dt.Columns.Contains("DeliveryCommission")
                If ocuur1 = True Then
                    ocuur = Not IsDBNull(dt.Rows(i)("DeliveryCommission"))
                    If ocuur = True Then ocuur = dt.Rows(i)("DeliveryCommission") <> ""
                    If ocuur = True Then objSalesRep.DeliveryCommission = dt.Rows(i)("DeliveryCommission")
                Else
                    ocuur1 = (i = 0)
                    If ocuur1 = True Then str.Append("DeliveryCommission,")
                End If
                ocuur1 = dt.Columns.Contains("PaymentCommission")
                If ocuur1 = True Then
                    ocuur = Not IsDBNull(dt.Rows(i)("PaymentCommission"))
                    If ocuur = True Then ocuur = dt.Rows(i)("PaymentCommission") <> ""
                    If ocuur = True Then objSalesRep.PaymentCommission = dt.Rows(i)("PaymentCommission")
                Else
                    ocuur1 = (i = 0)
                    If ocuur1 = True Then str.Append("PaymentCommission,")
                End If
                ocuur1 = dt.Columns.Contains("DelayedPaymentCommission")
                If ocuur1 = True Then
                    ocuur = Not IsDBNull(dt.Rows(i)("DelayedPaymentCommission"))
                    If ocuur = True Then ocuur = dt.Rows(i)("DelayedPaymentCommission") <> ""
                    If ocuur = True Then objSalesRep.DelayedPaymentCommission = dt.Rows(i)("DelayedPaymentCommission")
                Else
                    ocuur1 = (i = 0)
                    If ocuur1 = True Then str.Append("DelayedPaymentCommission,")
                End If

                ' ReceiptFromNo and ReceiptToNo are copied independently and never compared here.
                ' A row can set one end of the range and keep the stored value of the other end.
                ocuur1 = dt.Columns.Contains("ReceiptFromNo")
                If ocuur1 = True Then
                    ocuur = Not IsDBNull(dt.Rows(i)("ReceiptFromNo"))
                    If ocuur = True Then ocuur = dt.Rows(i)("ReceiptFromNo") <> ""
                    If ocuur = True Then objSalesRep.ReceiptFromNo = dt.Rows(i)("ReceiptFromNo")
                Else
                    ocuur1 = (i = 0)
                    If ocuur1 = True Then str.Append("ReceiptFromNo,")
                End If
                ocuur1 = dt.Columns.Contains("ReceiptToNo")
                If ocuur1 = True Then
                    ocuur = Not IsDBNull(dt.Rows(i)("ReceiptToNo"))
                    If ocuur = True Then ocuur = dt.Rows(i)("ReceiptToNo") <> ""
                    If ocuur = True Then objSalesRep.ReceiptToNo = dt.Rows(i)("ReceiptToNo")
                Else
                    ocuur1 = (i = 0)
                    If ocuur1 = True Then str.Append("ReceiptToNo,")
                End If
                ocuur1 = dt.Columns.Contains("OldCode")
                If ocuur1 = True Then
                    ocuur = Not IsDBNull(dt.Rows(i)("OldCode"))
                    If ocuur = True Then ocuur = dt.Rows(i)("OldCode") <> ""
                    If ocuur = True Then objSalesRep.OldCode = dt.Rows(i)("OldCode")
                Else
                    ocuur1 = (i = 0)
                    If ocuur1 = True Then str.Append("OldCode,")
                End If

                ocuur1 = dt.Columns.Contains("MobilePassword")
                If ocuur1 = True Then
                    ocuur = Not IsDBNull(dt.Rows(i)("MobilePassword"))
                    If ocuur = True Then ocuur = dt.Rows(i)("MobilePassword") <> ""
                    If ocuur = True Then objSalesRep.MobilePassword = dt.Rows(i)("MobilePassword")
                Else
                    ocuur1 = (i = 0)
                    If ocuur1 = True Then str.Append("MobilePassword,")
                End If
                ocuur1 = dt.Columns.Contains("WebAccessPassword")
                If ocuur1 = True Then
                    ocuur = Not IsDBNull(dt.Rows(i)("WebAccessPassword"))
                    If ocuur = True Then ocuur = dt.Rows(i)("WebAccessPassword") <> ""
                    If ocuur = True Then objSalesRep.WebAccessPassword = dt.Rows(i)("WebAccessPassword")
                Else
                    ocuur1 = (i = 0)
                    If ocuur1 = True Then str.Append("WebAccessPassword,")
                End If

                ' DivisionCode, AreaManagerCode and CustomerCode are copied as given. This method
                ' does not check them against any other table.
                ocuur1 = dt.Columns.Contains("DivisionCode")
                If ocuur1 = True Then
                    ocuur = Not IsDBNull(dt.Rows(i)("DivisionCode"))
                    If ocuur = True Then ocuur = dt.Rows(i)("DivisionCode") <> ""
                    If ocuur = True Then objSalesRep.DivisionCode = dt.Rows(i)("DivisionCode")
                Else
                    ocuur1 = (i = 0)
                    If ocuur1 = True Then str.Append("DivisionCode,")
                End If
                ocuur1 = dt.Columns.Contains("AreaManagerCode")
                If ocuur1 = True Then
                    ocuur = Not IsDBNull(dt.Rows(i)("AreaManagerCode"))
                    If ocuur = True Then ocuur = dt.Rows(i)("AreaManagerCode") <> ""
                    If ocuur = True Then objSalesRep.AreaManagerCode = dt.Rows(i)("AreaManagerCode")
                Else
                    ocuur1 = (i = 0)
                    If ocuur1 = True Then str.Append("AreaManagerCode,")
                End If
                ocuur1 = dt.Columns.Contains("CustomerCode")
                If ocuur1 = True Then
                    ocuur = Not IsDBNull(dt.Rows(i)("CustomerCode"))
                    If ocuur = True Then ocuur = dt.Rows(i)("CustomerCode") <> ""
                    If ocuur = True Then objSalesRep.CustomerCode = dt.Rows(i)("CustomerCode")
                Else
                    ocuur1 = (i = 0)
                    If ocuur1 = True Then str.Append("CustomerCode,")
                End If
                ' The acknowledgement number and its page number are each skipped when blank, so a
                ' table may update one without the other.
                ocuur1 = dt.Columns.Contains("LastBillAckNumber")
                If ocuur1 = True Then
                    ocuur = Not IsDBNull(dt.Rows(i)("LastBillAckNumber"))
                    If ocuur = True Then ocuur = dt.Rows(i)("LastBillAckNumber") <> ""
                    If ocuur = True Then objSalesRep.LastBillAckNumber = dt.Rows(i)("LastBillAckNumber")
                Else
                    ocuur1 = (i = 0)
                    If ocuur1 = True Then str.Append("LastBillAckNumber,")
                End If
                ocuur1 = dt.Columns.Contains("LastBillAckPageNo")
                If ocuur1 = True Then
                    ocuur = Not IsDBNull(dt.Rows(i)("LastBillAckPageNo"))
                    If ocuur = True Then ocuur = dt.Rows(i)("LastBillAckPageNo") <> ""
                    If ocuur = True Then objSalesRep.LastBillAckPageNo = dt.Rows(i)("LastBillAckPageNo")
                Else
                    ocuur1 = (i = 0)
                    If ocuur1 = True Then str.Append("LastBillAckPageNo,")
                End If
                ocuur1 = dt.Columns.Contains("CanFixAppointment")
                If ocuur1 = True Then
                    ocuur = Not IsDBNull(dt.Rows(i)("CanFixAppointment"))
                    If ocuur = True Then ocuur = dt.Rows(i)("CanFixAppointment") <> ""
                    If ocuur = True Then objSalesRep.CanFixAppointment = dt.Rows(i)("CanFixAppointment")
                Else
                    ocuur1 = (i = 0)
                    If ocuur1 = True Then str.Append("CanFixAppointment,")
                End If
                ocuur1 = dt.Columns.Contains("IsInternalSalesrep")
                If ocuur1 = True Then
                    ocuur = Not IsDBNull(dt.Rows(i)("IsInternalSalesrep"))
                    If ocuur = True Then ocuur = dt.Rows(i)("IsInternalSalesrep") <> ""
                    If ocuur = True Then objSalesRep.IsInternalSalesrep = dt.Rows(i)("IsInternalSalesrep")
                Else
                    ocuur1 = (i = 0)
                    If ocuur1 = True Then str.Append("IsInternalSalesrep,")
                End If

                ocuur1 = dt.Columns.Contains("AllowSMS")
                If ocuur1 = True Then
                    ocuur = Not IsDBNull(dt.Rows(i)("AllowSMS"))
                    If ocuur = True Then ocuur = dt.Rows(i)("AllowSMS") <> ""
                    If ocuur = True Then objSalesRep.AllowSMS = dt.Rows(i)("AllowSMS")
                Else
                    ocuur1 = (i = 0)
                    If ocuur1 = True Then str.Append("AllowSMS,")
                End If
                ocuur1 = dt.Columns.Contains("WaiterBasedOperation")
                If ocuur1 = True Then
                    ocuur = Not IsDBNull(dt.Rows(i)("WaiterBasedOperation"))
                    If ocuur = True Then ocuur = dt.Rows(i)("WaiterBasedOperation") <> ""
                    If ocuur = True Then objSalesRep.WaiterBasedOperation = dt.Rows(i)("WaiterBasedOperation")
                Else
                    ocuur1 = (i = 0)
                    If ocuur1 = True Then str.Append("WaiterBasedOperation,")
                End If
                ocuur1 = dt.Columns.Contains("PickListGeneration")
                If ocuur1 = True Then
                    ocuur = Not IsDBNull(dt.Rows(i)("PickListGeneration"))
                    If ocuur = True Then ocuur = dt.Rows(i)("PickListGeneration") <> ""
                    If ocuur = True Then objSalesRep.PickListGeneration = dt.Rows(i)("PickListGeneration")
                Else
                    ocuur1 = (i = 0)
                    If ocuur1 = True Then str.Append("PickListGeneration,")
                End If
                ' EnableCashPickup and CashPickupPassword are set separately. A row can turn the
                ' flag on while keeping the stored password, or change the password while keeping
                ' the stored flag.
                ocuur1 = dt.Columns.Contains("EnableCashPickup")
                If ocuur1 = True Then
                    ocuur = Not IsDBNull(dt.Rows(i)("EnableCashPickup"))
                    If ocuur = True Then ocuur = dt.Rows(i)("EnableCashPickup") <> ""
                    If ocuur = True Then objSalesRep.EnableCashPickup = dt.Rows(i)("EnableCashPickup")
                Else
                    ocuur1 = (i = 0)
                    If ocuur1 = True Then str.Append("EnableCashPickup,")
                End If
                ocuur1 = dt.Columns.Contains("CashPickupPassword")
                If ocuur1 = True Then
                    ocuur = Not IsDBNull(dt.Rows(i)("CashPickupPassword"))
                    If ocuur = True Then ocuur = dt.Rows(i)("CashPickupPassword") <> ""
                    If ocuur = True Then objSalesRep.CashPickupPassword = dt.Rows(i)("CashPickupPassword")
                Else
                    ocuur1 = (i = 0)
                    If ocuur1 = True Then str.Append("CashPickupPassword,")
                End If

                ' This runs after every column has been checked, so str holds all missing names,
                ' each followed by a comma, for example "Phone,Email,". It runs only for the first
                ' row and uses that row's transaction.
                ocuur1 = (i = 0)
                ' Row 0 writes the report even when no column is missing and str is empty. Later
                ' rows skip this call whatever columns they carry.
                If ocuur1 = True Then
                    WriteErrorDescription(str, Salesrepimp, con, trans, TransDateTime)
                End If
                ' This saves either the loaded rep or the newly created one, with every field
                ' copied above.
                objSalesRep.Update()
                ' The commit comes after Update. A failure in Update leaves this row uncommitted
                ' and goes to the outer handler.
                trans.Commit()
                ' Cleared right after the commit. If it stayed True, an exception before the next
                ' row's BeginTransaction, such as reading that row's code, would make the handler
                ' roll back and dispose a transaction that has already committed.
                rowTransOpen = False

            Next
            ' Reached only after every row has committed. A one-row table follows the same path as
            ' a longer one, including the row-0 report.
            Return True
        Catch ex As Exception
            ' The flag is tested instead of trans itself, because trans can still point at the
            ' previous row's committed transaction when the failure came before a new one began.
            If rowTransOpen Then
                ' Any error raised by Rollback is swallowed so that the logging below still runs.
                ' Dispose sits in Finally, so it runs whether or not the rollback succeeded.
                Try
                    trans.Rollback()
                Catch
                Finally
                    trans.Dispose()
                End Try
            End If
            ' The error is logged without a transaction. Any rows committed earlier are not
            ' undone.
            UpdateErrorDescInSyncErrorLog(con, Nothing, ErrorType.Master, Salesrepimp, Util.FormatErrorMessage(ex, ErrorMsgFormat.Detailed), TransDateTime)
            ' The exception is not rethrown, so the caller learns of the failure only from this
            ' value and the sync error log entry.
            Return False
        End Try
    End Function
#End Region
End Class
