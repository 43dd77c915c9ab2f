' Imports insurance master data from DataTables into the database through the Data4Sql record
' classes: plans, plan-to-treatment links and customer-to-plan links. The code is compiled only
' when Cfg_Express is not defined. Each import walks the rows, loads the existing record by key or
' starts a new one, copies each present non-null column onto it, saves it and commits that row in
' its own transaction. Missing column names are gathered on the first row and passed once to
' WriteErrorDescription, and any exception ends the import, rolls back the open row and is written
' to the sync error log. The customer link import also recomputes the customer's insurance company
' code inside the same row transaction.
#If Not Cfg_Express Then

Imports System.Text
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.Model
Imports FarPoint.Win.Spread.CellType
Imports System.Text.RegularExpressions
Imports Microsoft.Win32

Partial Public Class ImportExportUtil
    ''' <summary>
    ''' Category passed to UpdateErrorDescInSyncErrorLog: the three imports below log under Master,
    ''' and the company-code helper logs under Others.
    ''' </summary>
    Private Enum ErrorType
        Others
        Master
        Trasaction
    End Enum

#Region "Insurance Import"
#Region "Insurance Plan"
    ''' <summary>
    ''' Returns True only when every row was saved and committed; on the first failure it returns
    ''' False, and rows committed before that failure stay in the database.
    ''' </summary>
    Private Function InsurancePlanImport(ByVal dt As DataTable, _
                                          ByVal Transdate As String, _
                                          ByVal con As System.Data.IDbConnection, _
                                          ByVal trans As System.Data.IDbTransaction, _
                                           Optional ByVal TransDateTime As DateTime = #12:00:00 AM#) As Boolean

        Dim rtn As Boolean
        Dim i As Integer
        Dim IP As Fennoren.DShopaid.Data4Sql.InsurancePlan
        Dim strErr As New StringBuilder
        ' Label identifying this import both in the missing-column report and in the error log.
        Dim DType As String = "InsurancePlan"

        Try
            ' With zero rows the loop body never runs and the function returns True without
            ' writing any missing-column report.
            For i = 0 To dt.Rows.Count - 1
                ' Each row gets its own transaction on the shared connection, so one bad row
                ' cannot undo rows already committed.
                trans = con.BeginTransaction
                Try
                    ' Looks up the existing plan by its numeric code. Val reads only the leading
                    ' number, so a value such as "12A" searches for PlanCode=12.
                    IP = New Fennoren.DShopaid.Data4Sql.InsurancePlan("PlanCode=" & Val(dt.Rows(i).Item("PlanCode")), con, trans, True)
                Catch ex As Fennoren.DShopaid.InsurancePlanNotFoundException
                    ' When no plan matches, a fresh record on the same connection and transaction
                    ' is created, and it then goes through the same assignments and Update as a
                    ' found one.
                    IP = New Fennoren.DShopaid.Data4Sql.InsurancePlan(con, trans)
                End Try
                ' The column checks let a table carry only some columns; a missing or DBNull
                ' column leaves the loaded or default value of that property unchanged.
                If dt.Columns.Contains("PlanCode") Then
                    If Not IsDBNull(dt.Rows(i).Item("PlanCode")) Then IP.PlanCode = dt.Rows(i).Item("PlanCode")
                Else
                    ' Every row has the same columns, so missing names are recorded only while
                    ' handling the first row, each followed by a comma, for example
                    ' "NetworkCode,IsActive,".
                    If i = 0 Then strErr.Append("PlanCode,")
                End If
                If dt.Columns.Contains("PlanName") Then
                    If Not IsDBNull(dt.Rows(i).Item("PlanName")) Then IP.PlanName = dt.Rows(i).Item("PlanName")
                Else
                    If i = 0 Then strErr.Append("PlanName,")
                End If
                If dt.Columns.Contains("Abbreviation") Then
                    If Not IsDBNull(dt.Rows(i).Item("Abbreviation")) Then IP.Abbreviation = dt.Rows(i).Item("Abbreviation")
                Else
                    If i = 0 Then strErr.Append("Abbreviation,")
                End If
                If dt.Columns.Contains("NetworkCode") Then
                    ' Numeric fields go through Val, so text that does not begin with a number
                    ' becomes 0 instead of raising a conversion error.
                    If Not IsDBNull(dt.Rows(i).Item("NetworkCode")) Then IP.NetworkCode = Val(dt.Rows(i).Item("NetworkCode"))
                Else
                    If i = 0 Then strErr.Append("NetworkCode,")
                End If
                If dt.Columns.Contains("InsPlanDiscount") Then
                    If Not IsDBNull(dt.Rows(i).Item("InsPlanDiscount")) Then IP.InsPlanDiscount = Val(dt.Rows(i).Item("InsPlanDiscount"))
                Else
                    If i = 0 Then strErr.Append("InsPlanDiscount,")
                End If
                If dt.Columns.Contains("AuthorizationMonth") Then
                    If Not IsDBNull(dt.Rows(i).Item("AuthorizationMonth")) Then IP.AuthorizationMonth = Val(dt.Rows(i).Item("AuthorizationMonth"))
                Else
                    If i = 0 Then strErr.Append("AuthorizationMonth,")
                End If
                If dt.Columns.Contains("AuthorizationValueLimit") Then
                    If Not IsDBNull(dt.Rows(i).Item("AuthorizationValueLimit")) Then IP.AuthorizationValueLimit = Val(dt.Rows(i).Item("AuthorizationValueLimit"))
                Else
                    If i = 0 Then strErr.Append("AuthorizationValueLimit,")
                End If
                If dt.Columns.Contains("ApprovalNeeded") Then
                    If Not IsDBNull(dt.Rows(i).Item("ApprovalNeeded")) Then IP.ApprovalNeeded = Val(dt.Rows(i).Item("ApprovalNeeded"))
                Else
                    If i = 0 Then strErr.Append("ApprovalNeeded,")
                End If
                If dt.Columns.Contains("CoverageGroupCode") Then
                    If Not IsDBNull(dt.Rows(i).Item("CoverageGroupCode")) Then IP.CoverageGroupCode = Val(dt.Rows(i).Item("CoverageGroupCode"))
                Else
                    If i = 0 Then strErr.Append("CoverageGroupCode,")
                End If
                If dt.Columns.Contains("CreatedDate") Then
                    ' The source column CreatedDate feeds the CreationDate property, and the
                    ' Createdby and Modifiedby columns below feed the properties with a User
                    ' suffix.
                    If Not IsDBNull(dt.Rows(i).Item("CreatedDate")) Then IP.CreationDate = dt.Rows(i).Item("CreatedDate")
                Else
                    If i = 0 Then strErr.Append("CreatedDate,")
                End If
                If dt.Columns.Contains("ModifiedDate") Then
                    If Not IsDBNull(dt.Rows(i).Item("ModifiedDate")) Then IP.ModifiedDate = dt.Rows(i).Item("ModifiedDate")
                Else
                    If i = 0 Then strErr.Append("ModifiedDate,")
                End If
                If dt.Columns.Contains("Createdby") Then
                    If Not IsDBNull(dt.Rows(i).Item("Createdby")) Then IP.CreatedbyUser = dt.Rows(i).Item("Createdby")
                Else
                    If i = 0 Then strErr.Append("Createdby,")
                End If
                If dt.Columns.Contains("Modifiedby") Then
                    If Not IsDBNull(dt.Rows(i).Item("Modifiedby")) Then IP.ModifiedbyUser = dt.Rows(i).Item("Modifiedby")
                Else
                    If i = 0 Then strErr.Append("Modifiedby,")
                End If
                If dt.Columns.Contains("IsActive") Then
                    If Not IsDBNull(dt.Rows(i).Item("IsActive")) Then IP.IsActive = dt.Rows(i).Item("IsActive")
                Else
                    If i = 0 Then strErr.Append("IsActive,")
                End If
                ' The missing-column report is written once, inside the first row's transaction,
                ' after all of that row's columns have been checked.
                If i = 0 Then WriteErrorDescription(strErr, DType, con, trans, TransDateTime)
                ' Saves the plan using the connection and transaction it was built with, so the
                ' save is part of this row's transaction.
                IP.Update()
                trans.Commit()
                ' Clearing the reference after the commit stops the outer Catch from calling
                ' Rollback on a transaction that is already committed.
                trans = Nothing
            Next
            rtn = True
        Catch ex As Exception
            ' Any failure, including a failed lookup other than the not-found case, is logged with
            ' the full formatted message under Master and this import's label.
            UpdateErrorDescInSyncErrorLog(con, Nothing, ImportExportUtil.ErrorType.Master, DType, Util.FormatErrorMessage(ex, ErrorMsgFormat.Full), TransDateTime)
            ' Only the row still in progress is rolled back, because trans is Nothing between a
            ' commit and the next BeginTransaction.
            If Not trans Is Nothing Then trans.Rollback()
            rtn = False
        End Try
        Return rtn
    End Function
#End Region

#Region "Insurance Plan Treatment Link"
    ''' <summary>
    ''' Imports plan-to-treatment coverage rows using the same per-row commit and
    ''' stop-on-first-error flow as the plan import, and returns False after the first failure.
    ''' </summary>
    Private Function InsurancePlanTreatmentLinkImport(ByVal dt As DataTable, _
                                          ByVal Transdate As String, _
                                          ByVal con As System.Data.IDbConnection, _
                                          ByVal trans As System.Data.IDbTransaction, _
                                           Optional ByVal TransDateTime As DateTime = #12:00:00 AM#) As Boolean

        Dim rtn As Boolean
        Dim i As Integer
        Dim IPTL As Fennoren.DShopaid.Data4Sql.InsurancePlanTreatmentLink
        Dim strErr As New StringBuilder
        Dim DType As String = "InsurancePlanTreatmentLink"

        Try
            For i = 0 To dt.Rows.Count - 1
                trans = con.BeginTransaction
                Try
                    ' The key has two parts, so a row updates the link that matches both its plan
                    ' and its treatment; for example, PlanCode 4 with TreatmentCode 17 searches
                    ' for "PlanCode=4 and TreatmentCode=17".
                    IPTL = New Fennoren.DShopaid.Data4Sql.InsurancePlanTreatmentLink("PlanCode=" & Val(dt.Rows(i).Item("PlanCode")) & " and TreatmentCode=" & Val(dt.Rows(i).Item("TreatmentCode")), con, trans, True)
                Catch ex As Fennoren.DShopaid.InsurancePlanTreatmentLinkNotFoundException
                    ' When no link matches, a new link record starts on this row's transaction and
                    ' receives both key fields from the assignments below.
                    IPTL = New Fennoren.DShopaid.Data4Sql.InsurancePlanTreatmentLink(con, trans)
                End Try
                If dt.Columns.Contains("PlanCode") Then
                    If Not IsDBNull(dt.Rows(i).Item("PlanCode")) Then IPTL.PlanCode = dt.Rows(i).Item("PlanCode")
                Else
                    If i = 0 Then strErr.Append("PlanCode,")
                End If
                If dt.Columns.Contains("TreatmentCode") Then
                    If Not IsDBNull(dt.Rows(i).Item("TreatmentCode")) Then IPTL.TreatmentCode = dt.Rows(i).Item("TreatmentCode")
                Else
                    If i = 0 Then strErr.Append("TreatmentCode,")
                End If
                If dt.Columns.Contains("CoPaymentPercentage") Then
                    ' Unlike CoPaymentLimit, the percentage is assigned without Val, so the column
                    ' value must convert implicitly to the property's type.
                    If Not IsDBNull(dt.Rows(i).Item("CoPaymentPercentage")) Then IPTL.CoPaymentPercentage = dt.Rows(i).Item("CoPaymentPercentage")
                Else
                    If i = 0 Then strErr.Append("CoPaymentPercentage,")
                End If
                If dt.Columns.Contains("CoPaymentLimit") Then
                    If Not IsDBNull(dt.Rows(i).Item("CoPaymentLimit")) Then IPTL.CoPaymentLimit = Val(dt.Rows(i).Item("CoPaymentLimit"))
                Else
                    If i = 0 Then strErr.Append("CoPaymentLimit,")
                End If
                If dt.Columns.Contains("CreatedDate") Then
                    If Not IsDBNull(dt.Rows(i).Item("CreatedDate")) Then IPTL.CreationDate = dt.Rows(i).Item("CreatedDate")
                Else
                    If i = 0 Then strErr.Append("CreatedDate,")
                End If
                If dt.Columns.Contains("IsActive") Then
                    If Not IsDBNull(dt.Rows(i).Item("IsActive")) Then IPTL.IsActive = dt.Rows(i).Item("IsActive")
                Else
                    If i = 0 Then strErr.Append("IsActive,")
                End If
                If dt.Columns.Contains("ModifiedDate") Then
                    If Not IsDBNull(dt.Rows(i).Item("ModifiedDate")) Then IPTL.ModifiedDate = dt.Rows(i).Item("ModifiedDate")
                Else
                    If i = 0 Then strErr.Append("ModifiedDate,")
                End If
                If dt.Columns.Contains("Createdby") Then
                    If Not IsDBNull(dt.Rows(i).Item("Createdby")) Then IPTL.CreatedbyUser = dt.Rows(i).Item("Createdby")
                Else
                    If i = 0 Then strErr.Append("Createdby,")
                End If
                If dt.Columns.Contains("Modifiedby") Then
                    If Not IsDBNull(dt.Rows(i).Item("Modifiedby")) Then IPTL.ModifiedbyUser = dt.Rows(i).Item("Modifiedby")
                Else
                    If i = 0 Then strErr.Append("Modifiedby,")
                End If
                ' The missing-column list goes out once, using the first row's transaction, before
                ' that row is saved.
                If i = 0 Then WriteErrorDescription(strErr, DType, con, trans, TransDateTime)
                IPTL.Update()
                trans.Commit()
                ' Cleared after the commit so a later failure rolls back only the row in progress.
                trans = Nothing
            Next
            rtn = True
        Catch ex As Exception
            UpdateErrorDescInSyncErrorLog(con, Nothing, ImportExportUtil.ErrorType.Master, DType, Util.FormatErrorMessage(ex, ErrorMsgFormat.Full), TransDateTime)
            If Not trans Is Nothing Then trans.Rollback()
            rtn = False
        End Try
        Return rtn
    End Function
#End Region

#Region "Customer Insurance Plan Link"
    ''' <summary>
    ''' Imports customer-to-plan policy links. After each link is saved, the customer's insurance
    ''' company code is refreshed in the same transaction, so the link and the customer update
    ''' commit together.
    ''' </summary>
    Private Function CustomerInsurancePlanLinkImport(ByVal dt As DataTable, _
                                          ByVal Transdate As String, _
                                          ByVal con As System.Data.IDbConnection, _
                                          ByVal trans As System.Data.IDbTransaction, _
                                           Optional ByVal TransDateTime As DateTime = #12:00:00 AM#) As Boolean
        Dim CIPL As Fennoren.DShopaid.Data4Sql.CustomerInsurancePlanlink
        Dim rtn As Boolean
        Dim i As Integer
        Dim strErr As New StringBuilder
        Dim DType As String = "CustomerInsurancePlanLink"
        Try
            For i = 0 To dt.Rows.Count - 1
                trans = con.BeginTransaction
                Try
                    ' The lookup key is customer, plan and policy number. Single quotes in the
                    ' policy number are doubled to keep the SQL literal intact, so O'Neil becomes
                    ' 'O''Neil'.
                    CIPL = New Fennoren.DShopaid.Data4Sql.CustomerInsurancePlanlink("CustomerCode=" & Val(dt.Rows(i).Item("CustomerCode")) & " and Plancode=" & Val(dt.Rows(i).Item("Plancode")) & " and PolicyNo='" & dt.Rows(i).Item("PolicyNo").ToString().Replace("'", "''") & "'", con, trans, True)
                Catch ex As Fennoren.DShopaid.CustomerInsurancePlanlinkNotFoundException
                    ' When no such link exists, a new record is started, so each distinct policy
                    ' number for the same customer and plan becomes its own link.
                    CIPL = New Fennoren.DShopaid.Data4Sql.CustomerInsurancePlanlink(con, trans)
                End Try
                If dt.Columns.Contains("CustomerCode") Then
                    If Not IsDBNull(dt.Rows(i).Item("CustomerCode")) Then CIPL.CustomerCode = Val(dt.Rows(i).Item("CustomerCode"))
                Else
                    If i = 0 Then strErr.Append("CustomerCode,")
                End If
                If dt.Columns.Contains("PlanCode") Then
                    ' The lookup reads the Plancode column but this check uses PlanCode; DataTable
                    ' column lookups ignore case, so both find the same column.
                    If Not IsDBNull(dt.Rows(i).Item("PlanCode")) Then CIPL.Plancode = Val(dt.Rows(i).Item("PlanCode"))
                Else
                    If i = 0 Then strErr.Append("PlanCode,")
                End If
                If dt.Columns.Contains("PolicyNo") Then
                    If Not IsDBNull(dt.Rows(i).Item("PolicyNo")) Then CIPL.PolicyNo = dt.Rows(i).Item("PolicyNo")
                Else
                    If i = 0 Then strErr.Append("PolicyNo,")
                End If
                If dt.Columns.Contains("CreatedDate") Then
                    If Not IsDBNull(dt.Rows(i).Item("CreatedDate")) Then CIPL.CreationDate = dt.Rows(i).Item("CreatedDate")
                Else
                    If i = 0 Then strErr.Append("CreatedDate,")
                End If
                If dt.Columns.Contains("PolicyStartDate") Then
                    If Not IsDBNull(dt.Rows(i).Item("PolicyStartDate")) Then CIPL.PolicyStartDate = dt.Rows(i).Item("PolicyStartDate")
                Else
                    If i = 0 Then strErr.Append("PolicyStartDate,")
                End If
                If dt.Columns.Contains("PolicyEndDate") Then
                    If Not IsDBNull(dt.Rows(i).Item("PolicyEndDate")) Then CIPL.PolicyEndDate = dt.Rows(i).Item("PolicyEndDate")
                Else
                    If i = 0 Then strErr.Append("PolicyEndDate,")
                End If
                If dt.Columns.Contains("IsActive") Then
                    If Not IsDBNull(dt.Rows(i).Item("IsActive")) Then CIPL.IsActive = dt.Rows(i).Item("IsActive")
                Else
                    If i = 0 Then strErr.Append("IsActive,")
                End If
                If dt.Columns.Contains("ModifiedDate") Then
                    If Not IsDBNull(dt.Rows(i).Item("ModifiedDate")) Then CIPL.ModifiedDate = dt.Rows(i).Item("ModifiedDate")
                Else
                    If i = 0 Then strErr.Append("ModifiedDate,")
                End If
                If dt.Columns.Contains("Createdby") Then
                    If Not IsDBNull(dt.Rows(i).Item("Createdby")) Then CIPL.CreatedbyUser = dt.Rows(i).Item("Createdby")
                Else
                    If i = 0 Then strErr.Append("Createdby,")
                End If
                If dt.Columns.Contains("Modifiedby") Then
                    If Not IsDBNull(dt.Rows(i).Item("Modifiedby")) Then CIPL.ModifiedbyUser = dt.Rows(i).Item("Modifiedby")
                Else
                    If i = 0 Then strErr.Append("Modifiedby,")
                End If
                ' As in the other imports, missing columns are reported only once, during the
                ' first row.
                If i = 0 Then WriteErrorDescription(strErr, DType, con, trans, TransDateTime)
                CIPL.Update()
                ' Recomputes the customer's company from their active links after this link is
                ' saved, so the update sees the new link state. The Boolean result is not checked
                ' here.
                UpdateCustomerInsuranceCompanyCode(Val(dt.Rows(i).Item("CustomerCode")), con, trans, TransDateTime)
                trans.Commit()
                ' After the commit the reference is cleared so the Catch does not roll back
                ' finished work.
                trans = Nothing
            Next
            rtn = True
        Catch ex As Exception
            UpdateErrorDescInSyncErrorLog(con, Nothing, ImportExportUtil.ErrorType.Master, DType, Util.FormatErrorMessage(ex, ErrorMsgFormat.Full), TransDateTime)
            If Not trans Is Nothing Then trans.Rollback()
            rtn = False
        End Try
        Return rtn
    End Function

    ''' <summary>
    ''' Sets a customer's insurancecompanycode from their lowest-numbered active plan link and sets
    ''' CustomerType to 8, using one UPDATE on the caller's transaction. Errors are logged under
    ''' Others and returned as False instead of being raised.
    ''' </summary>
    Private Function UpdateCustomerInsuranceCompanyCode(ByVal CCode As Integer, ByVal con As System.Data.IDbConnection, _
    ByVal trans As System.Data.IDbTransaction, _
    Optional ByVal TransDateTime As DateTime = #12:00:00 AM#) As Boolean
        Dim sql As String = ""
        Try
            sql = ""
            ' The update is a left outer join, so a customer with no active link, or whose chosen
            ' plan has no company, still gets CustomerType 8 while insurancecompanycode becomes
            ' NULL.
            sql += " update Customers set insurancecompanycode=C.inscompcode,CustomerType=8"
            sql += " from Customers left outer join"
            sql += " ("
            sql += " select CustomerCode,B.insurancecompanycode as inscompcode from "
            sql += " ("
            ' Takes the lowest plan code among the customer's active links. With active plans 5
            ' and 3, plan 3 is chosen, even if plan 3 has no company and plan 5 does.
            sql += " select CustomerCode,min(planCode) as PlanCode from "
            sql += " ("
            sql += " select CustomerCode,PlanCode from "
            sql += " CustomerInsurancePlanlink "
            sql += " where isactive = 1 "
            sql += " ) CustomerInsurancePlanlink"
            sql += " group by Customercode"
            sql += " ) A"
            sql += " left outer join"
            sql += " ("
            ' Maps each plan to a company through its network and keeps only plans whose network
            ' has a non-null company, so plans without one drop out of B before the join.
            sql += " select PlanCode,insurancecompanycode from InsurancePlan left outer join "
            sql += " InsuranceNetwork on InsurancePlan.NetworkCode= InsuranceNetwork.NetworkCode"
            sql += " where insurancecompanycode Is Not null "
            sql += " ) B On A.planCode = B.PlanCode"
            sql += " )C On Customers.CustomerCode = C.CustomerCode"
            ' Restricts the update to the one customer being imported; Val keeps the value numeric
            ' inside the SQL text.
            sql += " where Customers.CustomerCode = " & Val(CCode)
            ' Customers flagged as insurance companies themselves are left untouched; a NULL flag
            ' counts as not flagged.
            sql += " and isnull(Customers.IsInsuranceCompany,0) = 0 "
            ' Runs the statement as plain text on the caller's connection and transaction, so it
            ' commits or rolls back with the imported link.
            Util.ExecuteQryNSP(con, CmdType.Text, ExecuteMode.ExecuteNonQuery, trans, sql, Nothing, Nothing)
            Return True
        Catch ex As Exception
            ' The failure is logged with this helper's name as its label and swallowed, so it does
            ' not reach the caller's Catch and rollback.
            UpdateErrorDescInSyncErrorLog(con, Nothing, ImportExportUtil.ErrorType.Others, "UpdateCustomerInsuranceCompanyCode()", Util.FormatErrorMessage(ex, ErrorMsgFormat.Full), TransDateTime)
            Return False
        End Try
    End Function

#End Region
#End Region

End Class
#End If
