Imports System.Data.SqlClient
Imports Fennoren
Imports Fennoren.DShopaid.Data
Imports Fennoren.DShopaid.Exceptions
Imports Fennoren.DShopaid.Exceptions4Sql

''' <summary>
''' SQL Server binding for the sale-information records. Besides single-row loading, it offers
''' shared helpers that bulk-delete rows, copy rows in from ProductSaleInformation, and fetch
''' pick-list details through a stored procedure.
''' </summary>
<Serializable()> _
Public Class MProductSaleInformation
    Inherits GenericMProductSaleinformation

#Region "Constructors"
    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Me.ActionCommand = New SqlClient.SqlCommand
        Me.ConnectionType = DBConnectionType.MSSQL
    End Sub
    ''' <summary>
    ''' Loads the single row matching Condition during construction. Zero matches raise
    ''' MProductSaleInformationNotFoundException and several matches raise
    ''' MProductSaleInformationOverflowException. The reader argument is Nothing because the
    ''' override runs its own query.
    ''' </summary>
    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.ActionCommand = New SqlClient.SqlCommand
        Me.ConnectionType = DBConnectionType.MSSQL
        Try
            Me.SetFieldValuesToFieldMembers(Nothing)
        Catch ex As MProductSaleInformationNotFoundException
            Throw ex
        Catch ex As MProductSaleInformationOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
#End Region

#Region "Protected overrides Sub SetFieldValuesToFieldMembers"
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        Dim GetFieldValuesCommand As SqlClient.SqlCommand = Nothing
        Dim strSQLCommand As String
        Dim DataReader As SqlClient.SqlDataReader = Nothing
        Try
            If Me.IsLockRequired = True Then
                ' With IsLockRequired the SELECT takes SQL Server update locks that last until the
                ' transaction ends. Without one, the row is read with no lock kept.
                strSQLCommand = "SELECT * FROM " & Me.Table & " WITH (UPDLOCK) WHERE " & Me.Condition
            Else
                strSQLCommand = "SELECT * FROM " & Me.Table & " WHERE " & Me.Condition
            End If
            GetFieldValuesCommand = New SqlClient.SqlCommand(strSQLCommand, CType(Me.connection, SqlClient.SqlConnection))
            GetFieldValuesCommand.Transaction = CType(Me.Transaction, SqlClient.SqlTransaction)
            DataReader = GetFieldValuesCommand.ExecuteReader()
            If (DataReader.HasRows = True) Then
                DataReader.Read()
                MyBase.SetFieldValuesToFieldMembers(DataReader)
                ' A second successful Read means Condition is not unique. The fields already hold
                ' the first row's values at this point.
                If DataReader.Read() = True Then
                    DataReader.Close()
                    GetFieldValuesCommand.Dispose()
                    Throw New Fennoren.DShopaid.MProductSaleInformationOverflowException(Condition)
                End If
                DataReader.Close()
                GetFieldValuesCommand.Dispose()
                Return
            Else
                DataReader.Close()
                GetFieldValuesCommand.Dispose()
                Throw New Fennoren.DShopaid.MProductSaleInformationNotFoundException(Condition)
            End If
        Catch ex As MProductSaleInformationNotFoundException
            Throw ex
        Catch ex As MProductSaleInformationOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally
            ' Covers paths that leave the Try early, such as an exception from ExecuteReader or
            ' from the base mapping, so the reader and command are released on those paths too.
            If DataReader IsNot Nothing AndAlso DataReader.IsClosed = False Then DataReader.Close()
            If GetFieldValuesCommand IsNot Nothing Then GetFieldValuesCommand.Dispose()
        End Try
    End Sub
#End Region

#Region "DeleteAll"
    ''' <summary>
    ''' Criteria is always required here, because WHERE is appended unconditionally. Unlike the
    ''' MPoSplitHeader version, there is no TRUNCATE branch and no row count is returned.
    ''' </summary>
    Public Shared Sub DeleteAll(ByVal Tempcon As System.Data.IDbConnection, ByVal TempTrans As System.Data.IDbTransaction, ByVal Criteria As String)
        Dim DesposalCommand As SqlClient.SqlCommand = Nothing
        Try
            DesposalCommand = New SqlClient.SqlCommand
            With DesposalCommand
                .Connection = CType(Tempcon, SqlClient.SqlConnection)
                .Transaction = CType(TempTrans, SqlClient.SqlTransaction)
                .CommandText = "Delete From MProductSaleInformation where " & Criteria
                .CommandType = CommandType.Text
                ' A timeout of 0 removes the time limit, so a large delete is not cut off by the
                ' default command timeout.
                .CommandTimeout = 0
            End With
            DesposalCommand.ExecuteNonQuery()
            DesposalCommand.Dispose()
        Catch ex As Exception
            Throw ex
        Finally
            If DesposalCommand IsNot Nothing Then DesposalCommand.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Copies every ProductSaleInformation row matching Criteria into MProductSaleInformation in
    ''' one INSERT ... SELECT statement. All copied columns keep their values except SaveTag, which
    ''' is forced to '0', and ModificationCount, which is set to the argument.
    ''' </summary>
    Public Shared Sub InsertFromProductSaleInformation(ByVal Tempcon As System.Data.IDbConnection, ByVal TempTrans As System.Data.IDbTransaction, ByVal Criteria As String, ByVal ModificationCount As Integer)
        Dim DesposalCommand As SqlClient.SqlCommand
        Dim strSql As String
        Try
            DesposalCommand = New SqlClient.SqlCommand
            With DesposalCommand
                .Connection = CType(Tempcon, SqlClient.SqlConnection)
                .Transaction = CType(TempTrans, SqlClient.SqlTransaction)
                ' The insert column list and the select list below are paired by position, not by
                ' name. Any column added or removed must change in both lists at the same place,
                ' or values land in the wrong columns or the counts stop matching.
                strSql = "insert into MProductSaleInformation ("
                strSql &= "SeriesTransID,"
                strSql &= "Terminalnumber,"
                strSql &= "Productcode,"
                strSql &= "Producttype,"
                strSql &= "Schedulecode,"
                strSql &= "Productalternatecodes,"
                strSql &= "BillNumber,"
                strSql &= "BNumber,"
                strSql &= "SeriesName,"
                strSql &= "Transactiondate,"
                strSql &= "Quantity,"
                strSql &= "Batchcode,"
                strSql &= "Batchdescription,"
                strSql &= "Expirydate,"
                strSql &= "Schemecode,"
                strSql &= "Freequantity,"
                strSql &= "FreeProductCode,"
                strSql &= "FreeBatchCode,"
                strSql &= "Taxid,"
                strSql &= "Discountamount,"
                strSql &= "Taxamount,"
                strSql &= "Transactionamount,"
                strSql &= "Itemcost,"
                strSql &= "Transactionvalidity,"
                strSql &= "Transactiontime,"
                strSql &= "Adjustmenttype,"
                strSql &= "Remarks,"
                strSql &= "MRP,"
                strSql &= "MRPTotal,"
                strSql &= "Discounteligible,"
                strSql &= "Rate,"
                strSql &= "Locationid,"
                strSql &= "Purchaseunit,"
                strSql &= "Saleunit,"
                strSql &= "Dosageinfo,"
                strSql &= "Wastage,"
                strSql &= "Repackqty,"
                strSql &= "Cashdiscount,"
                strSql &= "Salestaxcode,"
                strSql &= "PurchaseTaxCode,"
                strSql &= "CST,"
                strSql &= "Username,"
                strSql &= "Surchargebeforetax,"
                strSql &= "Surchargeaftertax,"
                strSql &= "Rstamt,"
                strSql &= "TaxonMRP,"
                strSql &= "Tngstamount,"
                strSql &= "SconST,"
                strSql &= "PriceLevel,"
                strSql &= "Billpromotioncode,"
                strSql &= "Otherdiscount,"
                strSql &= "Lastadjustmentdate,"
                strSql &= "IsTaxInclusive,"
                strSql &= "IsTaxBeforeDiscount,"
                strSql &= "ConversionFactor,"
                strSql &= "StockNotAffected,"
                strSql &= "AdjustmentMode,"
                strSql &= "ReferenceNumber,"
                strSql &= "ReferenceDate,"
                strSql &= "IsStatisticsUpdated,"
                strSql &= "BulkRate,"
                strSql &= "BulkQuantity,"
                strSql &= "PurchasePrice,"
                strSql &= "RetailerPrice,"
                strSql &= "UnitRate,"
                strSql &= "ManufacturingDate,"
                strSql &= "SalePrice,"
                strSql &= "DiscountPercentage,"
                strSql &= "MarginPercentage,"
                strSql &= "ExciseDuty,"
                strSql &= "SaveTag,"
                ' ModificationCount is the last insert column and has no trailing comma. The
                ' matching select item is also the last one.
                strSql &= "ModificationCount"
                strSql &= ") select "
                strSql &= "SeriesTransID,"
                strSql &= "Terminalnumber,"
                strSql &= "Productcode,"
                strSql &= "Producttype,"
                strSql &= "Schedulecode,"
                strSql &= "Productalternatecodes,"
                strSql &= "BillNumber,"
                strSql &= "BNumber,"
                strSql &= "SeriesName,"
                strSql &= "Transactiondate,"
                strSql &= "Quantity,"
                strSql &= "Batchcode,"
                strSql &= "Batchdescription,"
                strSql &= "Expirydate,"
                strSql &= "Schemecode,"
                strSql &= "Freequantity,"
                strSql &= "FreeProductCode,"
                strSql &= "FreeBatchCode,"
                strSql &= "Taxid,"
                strSql &= "Discountamount,"
                strSql &= "Taxamount,"
                strSql &= "Transactionamount,"
                strSql &= "Itemcost,"
                strSql &= "Transactionvalidity,"
                strSql &= "Transactiontime,"
                strSql &= "Adjustmenttype,"
                strSql &= "Remarks,"
                strSql &= "MRP,"
                strSql &= "MRPTotal,"
                strSql &= "Discounteligible,"
                strSql &= "Rate,"
                strSql &= "Locationid,"
                strSql &= "Purchaseunit,"
                strSql &= "Saleunit,"
                strSql &= "Dosageinfo,"
                strSql &= "Wastage,"
                strSql &= "Repackqty,"
                strSql &= "Cashdiscount,"
                strSql &= "Salestaxcode,"
                strSql &= "PurchaseTaxCode,"
                strSql &= "CST,"
                strSql &= "Username,"
                strSql &= "Surchargebeforetax,"
                strSql &= "Surchargeaftertax,"
                strSql &= "Rstamt,"
                strSql &= "TaxonMRP,"
                strSql &= "Tngstamount,"
                strSql &= "SconST,"
                strSql &= "PriceLevel,"
                strSql &= "Billpromotioncode,"
                strSql &= "Otherdiscount,"
                strSql &= "Lastadjustmentdate,"
                strSql &= "IsTaxInclusive,"
                strSql &= "IsTaxBeforeDiscount,"
                strSql &= "ConversionFactor,"
                strSql &= "StockNotAffected,"
                strSql &= "AdjustmentMode,"
                strSql &= "ReferenceNumber,"
                strSql &= "ReferenceDate,"
                strSql &= "IsStatisticsUpdated,"
                strSql &= "BulkRate,"
                strSql &= "BulkQuantity,"
                strSql &= "PurchasePrice,"
                strSql &= "RetailerPrice,"
                strSql &= "UnitRate,"
                strSql &= "ManufacturingDate,"
                strSql &= "SalePrice,"
                strSql &= "DiscountPercentage,"
                strSql &= "MarginPercentage,"
                strSql &= "ExciseDuty,"
                ' SaveTag comes from no source column; each copied row gets the literal '0'.
                strSql &= "'0' as savetag,"
                ' ModificationCount is written as an integer literal. For example, 3 with Criteria
                ' "BNumber='B10'" ends the statement with "3 as ModificationCount from
                ' ProductSaleInformation where BNumber='B10'", stamping every copied row with 3.
                strSql &= ModificationCount & " as ModificationCount" & " from ProductSaleInformation where " & Criteria
                .CommandText = strSql
                .CommandType = CommandType.Text
                .CommandTimeout = 0
            End With
            DesposalCommand.ExecuteNonQuery()
            DesposalCommand.Dispose()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
#End Region
#Region "Structures"
    Public Shared Function GetPickList(ByVal BillNumber As String, ByVal BillDate As Date, ByVal ModificationCount As Integer, ByVal LocationId As Integer, ByVal TempCon As IDbConnection, Optional ByVal TempTrans As IDbTransaction = Nothing) As PickListInfo
        Dim ds As DataSet = Nothing
        Dim PickList As New PickListInfo
        Dim paramcol As Fennoren.MyParameterCollection
        Try
            ds = New DataSet
            paramcol = New Fennoren.MyParameterCollection
            paramcol.Add(New Fennoren.MyParameter("@BNumber", BillNumber))
            paramcol.Add(New Fennoren.MyParameter("@BillDate", BillDate))
            paramcol.Add(New Fennoren.MyParameter("@ModCount", ModificationCount))
            paramcol.Add(New Fennoren.MyParameter("@LocationId", LocationId))
            ds = Fennoren.Util1.GetDataSet4SP("dsp_GetPickList", paramcol, TempCon, TempTrans)
            ' Only the first row of the first result table is read; further rows are ignored. With
            ' no rows, the returned structure keeps its defaults: Nothing for the number, the zero
            ' Date, and 0 for both integers.
            If ds.Tables(0).Rows.Count > 0 Then
                ' Each column is copied only when it is not DBNull, so a NULL leaves that member
                ' at its default. For example, PicklistNumber 'PL7' with a NULL RackCode yields
                ' PickListNumber "PL7" and RackCode 0.
                If IsDBNull(ds.Tables(0).Rows(0).Item("PicklistNumber")) = False Then
                    PickList.PickListNumber = CType(ds.Tables(0).Rows(0).Item("PicklistNumber"), String)
                End If
                If IsDBNull(ds.Tables(0).Rows(0).Item("PicklistDate")) = False Then
                    PickList.PickListDate = CType(ds.Tables(0).Rows(0).Item("PicklistDate"), Date)
                End If
                If IsDBNull(ds.Tables(0).Rows(0).Item("GroupPLNumber")) = False Then
                    PickList.GroupPlNumber = CType(ds.Tables(0).Rows(0).Item("GroupPLNumber"), Integer)
                End If
                If IsDBNull(ds.Tables(0).Rows(0).Item("RackCode")) = False Then
                    PickList.RackCode = CType(ds.Tables(0).Rows(0).Item("RackCode"), Integer)
                End If
            End If
            Return PickList
        Catch ex As Exception
            Throw ex
        Finally
            If ds Is Nothing = False Then
                ds.Dispose()
            End If
        End Try
    End Function

    ''' <summary>
    ''' Value type returned by GetPickList. Its members default to Nothing, the zero Date and 0
    ''' whenever the stored procedure gives no row or a NULL column.
    ''' </summary>
    Public Structure PickListInfo
        Public PickListNumber As String
        Public PickListDate As Date
        Public GroupPlNumber As Integer
        Public RackCode As Integer
    End Structure
#End Region
End Class
