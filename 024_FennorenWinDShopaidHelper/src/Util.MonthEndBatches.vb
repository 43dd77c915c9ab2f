' Checks whether an add-on service is licensed for this installation through a web service,
' backfills month-end snapshot rows (batches, product transaction summaries and expiry batches)
' for missing months, and looks up the local IP address or a host name. The backfill routines
' share one pattern: both dates are moved to the first of their month, the code walks forward one
' month at a time, and it tries to load that month's record. A not-found exception appends INSERT
' text to a single string, which runs once at the end through ExecuteQryNSP on the caller's
' connection and optional transaction. Months that already have a record are left as they are, and
' errors are rethrown to the caller.
Imports System.Data.SqlClient
Imports Fennoren.DShopaid
Imports Fennoren.DShopaid.Data4Sql
Imports System.Net
Imports Fennoren.Win.DShopaid.Helper.AccountsHelper
Imports Fennoren.DShopaid.Security
Partial Public Class Util

#Region "AddonServiceValidation"
    ''' <summary>
    ''' Returns "SUCCESS", "FAIL", or the text of an unexpected exception. The URL comes from an
    ''' option parameter. An empty URL, a failed connection check or a zero Response logs a sync
    ''' error and fails. As a side effect, Globe.DueDays4Pnet is set from the reply.
    ''' </summary>
    Public Shared Function IsValidAddOnService(ByVal ServiceName As String) As String
        Try
            Dim AddonUrl As String
            Dim Response As Integer
            Try
                ' Any error while reading the option becomes an empty URL, which then takes the
                ' "Invalid Url" branch below.
                AddonUrl = Convert.ToString(GetOptionParameter(1, "AddOnModules", False, False, Nothing, Nothing, Nothing))
            Catch ex As Exception
                AddonUrl = ""
            End Try
            If (AddonUrl.Trim <> "") Then
                If Not IsConnectionAvailable(AddonUrl) Then
                    UpdateErrorDescInSyncErrorLogNew(UserCon, Nothing, 2, "AddOnModuleCheck" & "-" & ServiceName, "Internet Connection Issue ", GetDateTime(Nothing, Nothing))
                    Return "FAIL"
                End If
                WebAddOnService.Url = AddonUrl.Trim()
                ' The reply is XML text, and it is checked against the installation's LicenseNo.
                Dim str As String = WebAddOnService.IsValidService(ServiceName, LicenseNo)
                Dim XMlDo As New Xml.XmlDocument
                XMlDo.LoadXml(str)
                ' Response starts at 0, so a reply with no Service nodes ends in FAIL. With
                ' several nodes, each one overwrites Response and DueDays4Pnet, so the last node
                ' decides.
                For Each xnode As Xml.XmlNode In XMlDo.DocumentElement.SelectNodes("//Service")
                    ' Val turns non-numeric text into 0, which counts as invalid. A missing
                    ' Response attribute throws, and the outer Catch returns the exception text.
                    Response = Val(xnode.Attributes("Response").InnerText)
                    Try
                        If xnode.Attributes("DueDays") Is Nothing Then
                            ' -1 marks a missing DueDays attribute, while 0 below marks an
                            ' attribute that could not be read.
                            Globe.DueDays4Pnet = -1
                        Else
                            Globe.DueDays4Pnet = Val(xnode.Attributes("DueDays").InnerText)
                        End If
                    Catch ex As Exception
                        Globe.DueDays4Pnet = 0
                    End Try

                Next
                If (Response = 0) Then
                    UpdateErrorDescInSyncErrorLogNew(UserCon, Nothing, 2, "AddOnModuleCheck" & "-" & ServiceName, "Invalid Url " & AddonUrl, GetDateTime(Nothing, Nothing))
                    Return "FAIL"
                End If
            Else
                UpdateErrorDescInSyncErrorLogNew(UserCon, Nothing, 2, "AddOnModuleCheck" & "-" & ServiceName, "Invalid Url " & AddonUrl, GetDateTime(Nothing, Nothing))
                Return "FAIL"
            End If

            Return "SUCCESS"
        Catch ex As Exception
            ' Callers that compare the result with "SUCCESS" or "FAIL" will match neither marker
            ' here.
            Return ex.ToString()
        End Try


    End Function
#End Region

#Region "Create Monthend Batches"
    ''' <summary>
    ''' Fills in MonthEndBatches for one product and batch for every month from the month of
    ''' MonthofStatistics up to, but not including, the month of the date that GetDate returns. For
    ''' example, if the given date is three months before that date, three months are checked. Each
    ''' missing month gets a copy of the batch rows with stock zeroed.
    ''' </summary>
    Public Shared Sub CreateMonthEndBatches(ByVal MonthofStatistics As Date, ByVal PCode As Integer, ByVal BCode As Integer, ByVal TempCon As IDbConnection, Optional ByVal TempTrans As IDbTransaction = Nothing, Optional ByVal Criteria As String = Nothing)

        Try

            Dim MonthOfStat As DateTime
            Dim MonthOfState As Date
            ' Both dates are moved to the first of their month, so the loop below steps by whole
            ' months.
            MonthOfState = FirstOfMonth(MonthofStatistics)
            MonthOfStat = FirstOfMonth(GetDate(TempCon, TempTrans, ""))
            Dim Qry As String = ""
            ' The strict comparison leaves out the current month. If MonthofStatistics falls in
            ' that month or later, the loop never runs.
            While MonthOfState < MonthOfStat
                Try
                    ' The record is built only to test whether it exists, and the object is thrown
                    ' away. Any other exception leaves the loop before ExecuteQryNSP, so no month
                    ' is written.
                    Dim MonthEndBatchRecord = New MonthEndBatch("ProductCode = " & Val(PCode) & " and BatchCode = " & Val(BCode) & " and  MonthofStatistics='" & Format(MonthOfState, "MM/01/yy") & "'", TempCon, TempTrans, True)
                Catch ex2 As MonthEndBatchNotFoundException
                    Qry += " insert into MonthEndBatches"
                    ' Rows from batches and H_Batches are merged with UNION, which drops rows that
                    ' are the same in both tables. The select list puts the month first and then
                    ' every Batches column, so the column layout of MonthEndBatches must match.
                    Qry += " select '" & Format(MonthOfState, "MM/01/yy") & "' as MonthofStatistics,Dvw_Batches.* from (select * from batches where ProductCode=" & PCode & " and BatchCode=" & BCode & _
                          " union Select * from H_Batches where ProductCode=" & PCode & " and BatchCode=" & BCode & ") Dvw_Batches"
                    ' Stock, FreeStock and TemporaryStock are reset on the rows just inserted for
                    ' this month, inside the same command text.
                    Qry += " Update MonthEndBatches set stock=0, FreeStock=0, TemporaryStock=0 Where ProductCode = " & Val(PCode) & " and BatchCode = " & Val(BCode) & " and  MonthofStatistics='" & Format(MonthOfState, "MM/01/yy") & "'"
                End Try
                MonthOfState = DateAdd(DateInterval.Month, 1, MonthOfState)
            End While
            ' The statements for all missing months go to the server as one text command, within
            ' TempTrans when one is given.
            ExecuteQryNSP(TempCon, CmdType.Text, ExecuteMode.ExecuteNonQuery, TempTrans, Qry, Nothing, Nothing)
        Catch ex As Exception

            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Drops the day and the time. For example, the 17th at 15:30 becomes the 1st at midnight of
    ''' the same month.
    ''' </summary>
    Private Shared Function FirstOfMonth(ByVal Value As Date) As Date
        Return DateSerial(Value.Year, Value.Month, 1)
    End Function

    ''' <summary>
    ''' Works like the product overload but matches on BatchCode alone. It therefore copies the rows
    ''' of every product that has this batch code, and it does not zero the stock columns.
    ''' </summary>
    Public Shared Sub CreateMonthEndBatches(ByVal MonthofStatistics As Date, ByVal BCode As Integer, ByVal TempCon As IDbConnection, Optional ByVal TempTrans As IDbTransaction = Nothing, Optional ByVal Criteria As String = Nothing)

        Try

            Dim MonthOfStat As DateTime
            Dim MonthOfState As Date
            MonthOfState = FirstOfMonth(MonthofStatistics)
            MonthOfStat = FirstOfMonth(GetDate(TempCon, TempTrans, ""))
            Dim Qry As String = ""
            While MonthOfState < MonthOfStat
                Try
                    ' The existence check is not limited to a product, so a row for any product
                    ' with this batch code counts as present for the month.
                    Dim MonthEndBatchRecord = New MonthEndBatch("BatchCode = " & Val(BCode) & " and  MonthofStatistics='" & Format(MonthOfState, "MM/01/yy") & "'", TempCon, TempTrans, True)
                Catch ex2 As MonthEndBatchNotFoundException
                    Qry += " insert into MonthEndBatches"
                    Qry += " select '" & Format(MonthOfState, "MM/01/yy") & "' as MonthofStatistics,Dvw_Batches.* from (select * from batches where  BatchCode=" & BCode & _
                          " union Select * from H_Batches where BatchCode=" & BCode & ") Dvw_Batches"
                End Try
                MonthOfState = DateAdd(DateInterval.Month, 1, MonthOfState)
            End While

            ExecuteQryNSP(TempCon, CmdType.Text, ExecuteMode.ExecuteNonQuery, TempTrans, Qry, Nothing, Nothing)
        Catch ex As Exception

            Throw ex
        End Try
    End Sub
#End Region

#Region "Create ProductTrans"
    ''' <summary>
    ''' Adds the missing ProductTrans month rows for a product from the month of MonthofStatistics
    ''' through the current month, which is included here. Each new row carries the most recent
    ''' "last document" date and number pairs found across all existing months of that product.
    ''' </summary>
    Public Shared Sub CreateProductTrans(ByVal MonthofStatistics As Date, ByVal PCode As Integer, ByVal TempCon As IDbConnection, Optional ByVal TempTrans As IDbTransaction = Nothing, Optional ByVal Criteria As String = Nothing, Optional ByVal IsLockRequired As Boolean = True)
        Dim LastDate As DateTime
        Dim MonthOfState As Date
        Dim ds As DataSet
        Dim inscolumns As String = ""
        Dim Qry As String
        Dim InsertValues As String = ""
        Dim ProductTransRecord As ProductTrans
        Try
            MonthOfState = FirstOfMonth(MonthofStatistics)
            LastDate = FirstOfMonth(GetDate(TempCon, TempTrans, ""))
            Qry = ""

            ' Each subquery picks, for one document type, the row with the latest date. UNION ALL
            ' keeps the twelve results in the fixed order A to L, which matches the pair order in
            ' inscolumns, because the values are later read by position.
            Qry += " select * from (select top 1 LastBillDate,LastBillNumber from ProductTrans where ProductCode=" & PCode & " Order by LastBillDate desc)  A "
            Qry += " union all "
            Qry += " select * from (select top 1 LastSalesReturnDate,LastSalesReturnNumber from ProductTrans where ProductCode=" & PCode & " Order by LastSalesReturnDate desc)  B "
            Qry += " union all "
            Qry += " select * from (select top 1 LastGRNDate,LastGRNNumber from Producttrans  where ProductCode=" & PCode & " Order by LastGRNDate desc) C "
            Qry += " union all "
            Qry += " select * from (select top 1 LastPurchaseReturnDate,LastPurchaseReturnNumber  from Producttrans  where ProductCode=" & PCode & "  Order by LastPurchaseReturnDate desc) D "
            Qry += " union all "
            Qry += " select * from (select top 1 LastAdjustmentDate,LastAdjustmentNumber  from Producttrans  where ProductCode=" & PCode & "  Order by LastAdjustmentDate desc) E "
            Qry += " union all "
            Qry += " select * from (select top 1 LastTransferInDate,LastTransferInNumber  from Producttrans  where ProductCode=" & PCode & "  Order by LastTransferInDate desc) F "
            Qry += " union all "
            Qry += " select * from (select top 1 LastTransferOutDate,LastTransferOutNumber  from Producttrans  where ProductCode=" & PCode & "  Order by LastTransferOutDate desc) G "
            Qry += " union all "
            Qry += " select * from (select top 1 LastDCIssuedDate,LastDCIssuedNumber  from Producttrans  where ProductCode=" & PCode & "  Order by LastDCIssuedDate desc) H "
            Qry += " union all "
            Qry += " select * from (select top 1 LastDCReceivedDate,LastDCReceivedNumber  from Producttrans  where ProductCode=" & PCode & "  Order by LastDCReceivedDate desc) I "
            Qry += " union all "
            Qry += " select * from (select top 1 LastPODate,LastPONumber  from Producttrans  where ProductCode=" & PCode & "  Order by LastPODate desc) J "
            Qry += " union all "
            Qry += " select * from (select top 1 LastSalesDCReceivedDate,LastSalesDCReceivedNumber  from Producttrans  where ProductCode=" & PCode & "  Order by LastSalesDCReceivedDate desc) K "
            Qry += " union all "
            Qry += " select * from (select top 1 LastSalesDCIssuedDate,LastSalesDCIssuedNumber  from Producttrans  where ProductCode=" & PCode & "  Order by LastSalesDCIssuedDate desc) L "

            inscolumns = "LastBillDate,LastBillNumber,LastSalesReturnDate,LastSalesReturnNumber,LastGRNDate,LastGRNNumber,LastPurchaseReturnDate,LastPurchaseReturnNumber,LastAdjustmentDate,LastAdjustmentNumber,LastTransferInDate,LastTransferInNumber,LastTransferOutDate,LastTransferOutNumber,LastDCIssuedDate,LastDCIssuedNumber,LastDCReceivedDate,LastDCReceivedNumber,LastPODate,LastPONumber,LastSalesDCReceivedDate,LastSalesDCReceivedNumber,LastSalesDCIssuedDate,LastSalesDCIssuedNumber"

            ds = New DataSet
            ds = GetDataSet4Query(Qry, TempCon, TempTrans)
            ' A product with no ProductTrans rows returns no rows, so InsertValues stays empty and
            ' the plain insert below is used.
            If ds.Tables.Count > 0 Then
                If ds.Tables(0).Rows.Count > 0 Then
                    ' The leading comma is needed because the values follow ",ProductCode" in the
                    ' SELECT list. For example, one pair with a number of 45 and one pair with
                    ' both values null give ",'<date>','45',NULL,NULL," before the trailing comma
                    ' is cut.
                    InsertValues = ","
                    For k = 0 To ds.Tables(0).Rows.Count - 1
                        If Not IsDBNull(ds.Tables(0).Rows(k).Item(0)) Then
                            ' Dates are written as 'MM/dd/yy' text literals. Numbers are quoted as
                            ' text too, so the server converts them to the column types.
                            InsertValues += "'" & Format(ds.Tables(0).Rows(k).Item(0), "MM/dd/yy") & "',"
                        Else
                            InsertValues += "NULL" & ","
                        End If
                        If Not IsDBNull(ds.Tables(0).Rows(k).Item(1)) Then
                            InsertValues += "'" & ds.Tables(0).Rows(k).Item(1) & "',"
                        Else
                            InsertValues += "NULL" & ","
                        End If
                    Next
                    If InsertValues <> "" Then
                        ' InsertValues always begins with "," at this point, so this removes only
                        ' the final trailing comma.
                        InsertValues = Mid(InsertValues, 1, Len(InsertValues) - 1)
                    End If
                End If
            End If

            Qry = ""

            While MonthOfState <= LastDate
                Try

                    ' This is the same existence check as in the batch routines, and the caller's
                    ' IsLockRequired is passed on to it.
                    ProductTransRecord = New ProductTrans("Productcode = " & Val(PCode) & " and MonthofStatistics = '" & CDate(Format(MonthOfState, "MM/01/yy")) & "'", TempCon, TempTrans, IsLockRequired)
                Catch ex2 As ProductTransNotFoundException
                    ' InsertValues does not change inside the loop, so every month inserted in one
                    ' call gets the same last-document values.
                    If Trim(InsertValues) <> "" Then
                        ' The insert selects from Products, so no row is added when the product
                        ' code is not in Products.
                        Qry += " Insert into ProductTrans (MonthofStatistics,ProductCode," & inscolumns & ") Select '" & Format(MonthOfState, "MM/01/yy") & "',ProductCode" & InsertValues & " from Products where ProductCode=" & Val(PCode)
                    Else
                        Qry += " Insert into ProductTrans (MonthofStatistics,ProductCode) Select '" & Format(MonthOfState, "MM/01/yy") & "',ProductCode from Products where ProductCode=" & Val(PCode)
                    End If
                End Try
                MonthOfState = DateAdd(DateInterval.Month, 1, MonthOfState)
            End While
            ' The query runs only when at least one month was missing.
            If Qry.Trim <> "" Then
                ExecuteQryNSP(TempCon, CmdType.Text, ExecuteMode.ExecuteNonQuery, TempTrans, Qry, Nothing, Nothing)
            End If
        Catch ex As Exception

            Throw ex
        End Try
    End Sub
#End Region

#Region "Create MonthEndExpiry batches for given Month"
    ''' <summary>
    ''' Applies the month-end pattern to expiry batches for one product and GenbatchCode. Months run
    ''' up to, but not including, the current month, and each missing month gets a copy of the
    ''' present ExpiryBatches rows.
    ''' </summary>
    Public Shared Sub CreateMonthEndExpiryBatches(ByVal MonthofStatistics As Date, ByVal PCode As Integer, ByVal GenBatchCode As Integer, ByVal TempCon As IDbConnection, Optional ByVal TempTrans As IDbTransaction = Nothing, Optional ByVal Criteria As String = Nothing, Optional ByVal IsLockRequired As Boolean = True)

        Try

            Dim MonthOfStat As DateTime
            Dim MonthOfState As Date
            MonthOfState = FirstOfMonth(MonthofStatistics)
            MonthOfStat = FirstOfMonth(GetDate(TempCon, TempTrans, ""))
            Dim Qry As String = ""
            While MonthOfState < MonthOfStat
                Try
                    Dim MonthEndExpiryBatchRecord = New MonthEndExpiryBatch("ProductCode = " & PCode & " and GenbatchCode=" & GenBatchCode & " and MonthofStatistics='" & Format(MonthOfState, "MM/01/yy") & "'", TempCon, TempTrans, IsLockRequired)
                Catch ex2 As MonthEndExpiryBatchNotFoundException
                    Qry += " insert into MonthEndExpiryBatches"
                    ' Rows are copied as they are, with no history table and no stock reset,
                    ' unlike MonthEndBatches.
                    Qry += " select '" & Format(MonthOfState, "MM/01/yy") & "' as MonthofStatistics,ExpiryBatches.* from ExpiryBatches where ProductCode=" & Val(PCode) & " and GenbatchCode=" & Val(GenBatchCode)
                End Try
                MonthOfState = DateAdd(DateInterval.Month, 1, MonthOfState)
            End While

            ExecuteQryNSP(TempCon, CmdType.Text, ExecuteMode.ExecuteNonQuery, TempTrans, Qry, Nothing, Nothing)
        Catch ex As Exception

            Throw ex
        End Try
    End Sub
#End Region

#Region "Create Product Trans For Selected Month"
    ''' <summary>
    ''' Checks only the month of MonthofStatistics. If that month is missing, it inserts a bare
    ''' ProductTrans row with only the month and product code, without the last-document values that
    ''' CreateProductTrans carries forward.
    ''' </summary>
    Public Shared Sub CreateProductTransforSpecificMonth(ByVal MonthofStatistics As Date, ByVal PCode As Integer, ByVal TempCon As IDbConnection, Optional ByVal TempTrans As IDbTransaction = Nothing, Optional ByVal Criteria As String = Nothing, Optional ByVal IsLockRequired As Boolean = True)

        Try
            Dim LastDate As DateTime
            Dim MonthOfState As Date
            Dim Qry As String = ""
            MonthOfState = FirstOfMonth(MonthofStatistics)

            Try
                Dim ProductTransRecord = New ProductTrans("Productcode = " & Val(PCode) & " and MonthofStatistics = '" & CDate(Format(MonthOfState, "MM/01/yy")) & "'", TempCon, TempTrans, IsLockRequired)
            Catch ex2 As ProductTransNotFoundException
                Qry += " Insert into ProductTrans (MonthofStatistics,ProductCode) Select '" & Format(MonthOfState, "MM/01/yy") & "',ProductCode from Products where ProductCode=" & Val(PCode)
            End Try
            If (Qry.Trim() <> "") Then
                ExecuteQryNSP(TempCon, CmdType.Text, ExecuteMode.ExecuteNonQuery, TempTrans, Qry, Nothing, Nothing)
            End If

        Catch ex As Exception

            Throw ex
        End Try
    End Sub
#End Region

#Region "Get System Ip address"
    ''' <summary>
    ''' The lookup uses Environment.MachineName and not the argument. MachineName is only returned
    ''' when the lookup throws, and an empty address list gives "".
    ''' </summary>
    Public Shared Function GetSystemIpaddress(ByVal MachineName As String) As String
        Dim ipaddress As New String("")
        Dim ip As String
        Dim SysName As IPHostEntry
        Dim SysIp As System.Net.IPAddress()
        Dim Address As Object
        ip = ""
        Try
            SysName = Dns.GetHostByName(Environment.MachineName)
            SysIp = SysName.AddressList
            ' Each pass overwrites ip, so the last entry in AddressList is the one returned.
            For Each Address In SysIp
                ip = Address.ToString
            Next
            Return ip

        Catch ex As Exception
            Return MachineName
        End Try
    End Function
#End Region

#Region "Get System name from Ip address"
    'Get system Name from Ip address

    Public Shared Function GetSystemNameFromIpAddress(ByVal IpAddress As String) As String

        Dim hostName As String = ""
        Try
            ' Resolves the given address through DNS. Any failure, including text that is not a
            ' valid address, returns an empty string.
            hostName = System.Net.Dns.GetHostEntry(IpAddress).HostName.ToString()
            Return hostName

        Catch ex As Exception
            Return ""
        End Try
    End Function
#End Region


End Class
