Imports System.data
Imports System.Data.SqlClient
Imports Fennoren
Namespace Data4Sql
''' <summary>
''' Defines a serializable SQL Server version of the generic record class. Instances load a single
''' row by condition. The shared members work on whole sets of rows through the connection and
''' transaction the caller passes in, so they join the caller's transaction when one is given.
''' </summary>
<Serializable()> _
Public Class MProductSaleInformation
    Inherits GenericMProductSaleInformation
    ''' <summary>
    ''' Creates an empty record bound to the connection and optional transaction; nothing is read
    ''' from the database here.
    ''' </summary>
    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ' The base constructor runs first, then these two assignments give the object its
        ' SqlCommand and mark it as SQL Server.
        ActionCommand = New SqlCommand
        ConnectionType = DBConnectionType.SqlServer
    End Sub
    ''' <summary>
    ''' Loads the one row that matches Condition while the object is being built, so a constructor
    ''' that returns has filled the fields from that row. Zero matches raise the not-found exception
    ''' and two or more raise the overflow exception, and either way the caller gets no object.
    ''' </summary>
    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ActionCommand = New SqlCommand
        ConnectionType = DBConnectionType.SqlServer
        Try
            ' Nothing is passed because the override below opens its own reader from Table and
            ' Condition and ignores the argument.
            SetFieldValuesToFieldMembers(Nothing)
        Catch ex1 As MProductSaleInformationNotFoundException
            ' Each exception is passed on to the caller, so the not-found and overflow cases can
            ' be caught by type.
            Throw (ex1)
        Catch ex2 As MProductSaleInformationOverflowException
            Throw (ex2)
        Catch ex As Exception
            Throw (ex)
        End Try
    End Sub
    ''' <summary>
    ''' Runs SELECT * against Table filtered by Condition, hands the first row to the base class for
    ''' mapping, then reads once more to check that the row was unique; the Reader argument is not
    ''' used. The reader is closed and the command disposed before leaving on the not-found,
    ''' overflow and success paths.
    ''' </summary>
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            Dim DR As SqlDataReader
            Dim CmdText As String
            Dim Cmd As SqlCommand
            ' Condition is placed verbatim after WHERE, so it must be a complete SQL predicate; an
            ' empty condition leaves WHERE with nothing after it and the query fails.
            CmdText = "SELECT * FROM " & Table & " WHERE " & Condition
            Cmd = New SqlCommand(CmdText, Connection)
            ' The command is enlisted in the object's transaction, so rows written earlier in that
            ' transaction are visible to this query.
            Cmd.Transaction = Transaction
            DR = Cmd.ExecuteReader()

            ' The record is loacted. Extract the values in the record and set the values to the corresponding field members
            If DR.HasRows() = True Then
                ' HasRows only reports that a row exists; this Read moves onto the first row so
                ' the base class can read its columns.
                DR.Read()
                ' If mapping the columns fails, the reader is closed and the command disposed
                ' before the exception is rethrown with a bare Throw, which keeps its stack trace.
                Try
                    MyBase.SetFieldValuesToFieldMembers(DR)
                Catch
                    DR.Close()
                    Cmd.Dispose()
                    Throw
                End Try
                ' A second successful Read means the condition matched more than one row; the
                ' first row's values are already in the fields, but the overflow exception is
                ' raised anyway.
                If DR.Read() = True Then
                    DR.Close()
                    Cmd.Dispose()
                    Throw (New MProductSaleInformationOverflowException(Condition))
                End If
                DR.Close()
                Cmd.Dispose()
            Else
                DR.Close()
                Cmd.Dispose()
                ' Reached only when the query returned no rows at all.
                Throw (New MProductSaleInformationNotFoundException(Condition))
            End If
        Catch ex1 As MProductSaleInformationNotFoundException
            Throw (ex1)
        Catch ex2 As MProductSaleInformationOverflowException
            Throw (ex2)
        Catch ex As Exception
            Throw (ex)
        End Try
    End Sub
    ''' <summary>
    ''' Deletes every row of MProductSaleInformation matching Criteria in one statement. Criteria is
    ''' inserted verbatim after WHERE, so it must be a valid predicate, and an empty string gives
    ''' broken SQL.
    ''' </summary>
    Public Shared Sub DeleteAll(ByVal Tempcon As IDbConnection, ByVal TempTrans As IDbTransaction, ByVal Criteria As String)
        Dim Cmd As SqlCommand
        Try
            Cmd = New SqlCommand
            With Cmd
                .Connection = Tempcon
                .Transaction = TempTrans
                .CommandText = "Delete From MProductSaleInformation where " & Criteria
                .CommandType = CommandType.Text
                ' A CommandTimeout of 0 lets the statement run with no time limit.
                .CommandTimeout = 0
            End With
            ' The affected-row count from ExecuteNonQuery is discarded, so callers cannot learn
            ' from this method how many rows were removed.
            Cmd.ExecuteNonQuery()
            Cmd.Dispose()
        Catch ex As Exception
            Throw (ex)
        End Try
    End Sub
    ''' <summary>
    ''' Copies the ProductSaleInformation rows matching Criteria into MProductSaleInformation with
    ''' one INSERT ... SELECT, giving each copied row a save tag of '0' and the supplied
    ''' ModificationCount.
    ''' </summary>
    Public Shared Sub InsertFromProductSaleInformation(ByVal Tempcon As IDbConnection, ByVal TempTrans As IDbTransaction, ByVal Criteria As String, ByVal ModificationCount As Integer)
        Dim Cmd As SqlCommand
        Dim CmdText As String
        Try
            Cmd = New SqlCommand()
            With Cmd
                .Connection = Tempcon
                .Transaction = TempTrans
                ' The INSERT column list and the SELECT list are matched by position, so a new
                ' column must be added to both lists at the same place. Each entry ends with a
                ' comma except the last one before the closing parenthesis.
                CmdText = "insert into MProductSaleInformation ("
                CmdText += "SeriesTransID,"
                CmdText += "Terminalnumber,"
                CmdText += "Productcode,"
                CmdText += "Producttype,"
                CmdText += "Schedulecode,"
                CmdText += "Productalternatecodes,"
                CmdText += "BillNumber,"
                CmdText += "BNumber,"
                CmdText += "SeriesName,"
                CmdText += "Transactiondate,"
                CmdText += "Quantity,"
                CmdText += "Batchcode,"
                CmdText += "Batchdescription,"
                CmdText += "Expirydate,"
                CmdText += "Schemecode,"
                CmdText += "Freequantity,"
                CmdText += "FreeProductCode,"
                CmdText += "FreeBatchCode,"
                CmdText += "Taxid,"
                CmdText += "Discountamount,"
                CmdText += "Taxamount,"
                CmdText += "Transactionamount,"
                CmdText += "Itemcost,"
                CmdText += "Transactionvalidity,"
                CmdText += "Transactiontime,"
                CmdText += "Adjustmenttype,"
                CmdText += "Remarks,"
                CmdText += "MRP,"
                CmdText += "MRPTotal,"
                CmdText += "Discounteligible,"
                CmdText += "Rate,"
                CmdText += "Locationid,"
                CmdText += "Purchaseunit,"
                CmdText += "Saleunit,"
                CmdText += "Dosageinfo,"
                CmdText += "Wastage,"
                CmdText += "Repackqty,"
                CmdText += "Cashdiscount,"
                CmdText += "Salestaxcode,"
                CmdText += "PurchaseTaxCode,"
                CmdText += "CST,"
                CmdText += "Username,"
                CmdText += "Surchargebeforetax,"
                CmdText += "Surchargeaftertax,"
                CmdText += "Rstamt,"
                CmdText += "TaxonMRP,"
                CmdText += "Tngstamount,"
                CmdText += "SconST,"
                CmdText += "PriceLevel,"
                CmdText += "Billpromotioncode,"
                CmdText += "Otherdiscount,"
                CmdText += "Lastadjustmentdate,"
                CmdText += "IsTaxInclusive,"
                CmdText += "IsTaxBeforeDiscount,"
                CmdText += "ConversionFactor,"
                CmdText += "StockNotAffected,"
                CmdText += "AdjustmentMode,"
                CmdText += "ReferenceNumber,"
                CmdText += "ReferenceDate,"
                CmdText += "IsStatisticsUpdated,"
                CmdText += "BulkRate,"
                CmdText += "BulkQuantity,"
                CmdText += "PurchasePrice,"
                CmdText += "RetailerPrice,"
                CmdText += "UnitRate,"
                CmdText += "ManufacturingDate,"
                CmdText += "SalePrice,"
                CmdText += "DiscountPercentage,"
                CmdText += "MarginPercentage,"
                CmdText += "ExciseDuty,"
                CmdText += "SaveTag,"
                CmdText += "ModificationCount"
                ' From here the SELECT list repeats the same columns in the same order, reading
                ' them from ProductSaleInformation.
                CmdText += ") select "
                CmdText += "SeriesTransID,"
                CmdText += "Terminalnumber,"
                CmdText += "Productcode,"
                CmdText += "Producttype,"
                CmdText += "Schedulecode,"
                CmdText += "Productalternatecodes,"
                CmdText += "BillNumber,"
                CmdText += "BNumber,"
                CmdText += "SeriesName,"
                CmdText += "Transactiondate,"
                CmdText += "Quantity,"
                CmdText += "Batchcode,"
                CmdText += "Batchdescription,"
                CmdText += "Expirydate,"
                CmdText += "Schemecode,"
                CmdText += "Freequantity,"
                CmdText += "FreeProductCode,"
                CmdText += "FreeBatchCode,"
                CmdText += "Taxid,"
                CmdText += "Discountamount,"
                CmdText += "Taxamount,"
                CmdText += "Transactionamount,"
                CmdText += "Itemcost,"
                CmdText += "Transactionvalidity,"
                CmdText += "Transactiontime,"
                CmdText += "Adjustmenttype,"
                CmdText += "Remarks,"
                CmdText += "MRP,"
                CmdText += "MRPTotal,"
                CmdText += "Discounteligible,"
                CmdText += "Rate,"
                CmdText += "Locationid,"
                CmdText += "Purchaseunit,"
                CmdText += "Saleunit,"
                CmdText += "Dosageinfo,"
                CmdText += "Wastage,"
                CmdText += "Repackqty,"
                CmdText += "Cashdiscount,"
                CmdText += "Salestaxcode,"
                CmdText += "PurchaseTaxCode,"
                CmdText += "CST,"
                CmdText += "Username,"
                CmdText += "Surchargebeforetax,"
                CmdText += "Surchargeaftertax,"
                CmdText += "Rstamt,"
                CmdText += "TaxonMRP,"
                CmdText += "Tngstamount,"
                CmdText += "SconST,"
                CmdText += "PriceLevel,"
                CmdText += "Billpromotioncode,"
                CmdText += "Otherdiscount,"
                CmdText += "Lastadjustmentdate,"
                CmdText += "IsTaxInclusive,"
                CmdText += "IsTaxBeforeDiscount,"
                CmdText += "ConversionFactor,"
                CmdText += "StockNotAffected,"
                CmdText += "AdjustmentMode,"
                CmdText += "ReferenceNumber,"
                CmdText += "ReferenceDate,"
                CmdText += "IsStatisticsUpdated,"
                CmdText += "BulkRate,"
                CmdText += "BulkQuantity,"
                CmdText += "PurchasePrice,"
                CmdText += "RetailerPrice,"
                CmdText += "UnitRate,"
                CmdText += "ManufacturingDate,"
                CmdText += "SalePrice,"
                CmdText += "DiscountPercentage,"
                CmdText += "MarginPercentage,"
                CmdText += "ExciseDuty,"
                ' SaveTag is not copied from the source; every inserted row gets the literal '0'.
                CmdText += "'0' as savetag,"
                ' The count is written into the SQL text as a literal. For example,
                ' ModificationCount 3 produces "3 as ModificationCount", so all rows copied by one
                ' call share that value.
                CmdText += CStr(ModificationCount) & " as ModificationCount from ProductSaleInformation where " & Criteria
                .CommandText = CmdText
                .CommandType = CommandType.Text
                .CommandTimeout = 0
            End With
            Cmd.ExecuteNonQuery()
            Cmd.Dispose()
        Catch ex As Exception
            Throw (ex)
        End Try
    End Sub


    ''' <summary>
    ''' Looks up pick list details for a bill through the dsp_GetPickList stored procedure and
    ''' returns them as a PickListInfo. When the procedure returns no rows, every field of the
    ''' result is at its default.
    ''' </summary>
    Public Shared Function GetPickList(ByVal BillNumber As String, ByVal BillDate As DateTime, ByVal ModificationCount As Integer, ByVal LocationId As Integer, ByVal TempCon As IDbConnection, Optional ByVal TempTrans As IDbTransaction = Nothing) As PickListInfo
        Dim DS As DataSet = Nothing
        Dim Params As MyParameterCollection
        Dim tempPickList As New PickListInfo()
        Dim ReturnPickList As PickListInfo
        Try
            DS = New DataSet
            Params = New MyParameterCollection
            ' Parameter names must match those of dsp_GetPickList; BillNumber is sent as @BNumber
            ' and ModificationCount as @ModCount.
            Params.Add(New MyParameter("@BNumber", BillNumber))
            Params.Add(New MyParameter("@BillDate", BillDate))
            Params.Add(New MyParameter("@ModCount", ModificationCount))
            Params.Add(New MyParameter("@LocationId", LocationId))
            ' Only the first table of the returned DataSet is examined below.
            DS = Util1.GetDataSet4SP("dsp_GetPickList", Params, TempCon, TempTrans)


            ' Only the first row is read; any further rows are ignored.
            If DS.Tables(0).Rows.Count > 0 Then
                ' Each column is copied only when it is not DBNull. A null column leaves its field
                ' at the structure default: Nothing for PickListNumber, DateTime.MinValue for
                ' PickListDate and 0 for the two integers.
                If IsDBNull(DS.Tables(0).Rows(0)("PicklistNumber")) = False Then
                    tempPickList.PickListNumber = CStr(DS.Tables(0).Rows(0)("PicklistNumber"))
                End If
                If IsDBNull(DS.Tables(0).Rows(0)("PicklistDate")) = False Then
                    tempPickList.PickListDate = CDate(DS.Tables(0).Rows(0)("PicklistDate"))
                End If
                If IsDBNull(DS.Tables(0).Rows(0)("GroupPLNumber")) = False Then
                    ' CInt throws if the value cannot be converted to an Integer, and that
                    ' exception reaches the caller.
                    tempPickList.GroupPlNumber = CInt(DS.Tables(0).Rows(0)("GroupPLNumber"))
                End If
                If IsDBNull(DS.Tables(0).Rows(0)("RackCode")) = False Then
                    tempPickList.RackCode = CInt(DS.Tables(0).Rows(0)("RackCode"))
                End If
            End If
            ReturnPickList = tempPickList
        Catch ex As Exception
            Throw (ex)
        Finally

            ' The DataSet is disposed whether the lookup succeeded or failed; the Nothing check
            ' covers a failure before any DataSet was assigned.
            If (DS Is Nothing) = False Then
                DS.Dispose()
            End If
        End Try

        Return ReturnPickList
    End Function
    ''' <summary>
    ''' Carries the result of GetPickList; because it is a structure, the caller receives its own
    ''' copy of the four fields.
    ''' </summary>
    Public Structure PickListInfo
        Public PickListNumber As String
        Public PickListDate As DateTime
        Public GroupPlNumber As Integer
        Public RackCode As Integer
    End Structure


End Class
End Namespace
