Option Explicit On
Imports System
Imports System.Data
Imports System.Data.SqlClient
<Serializable()> Public Class BGBatch
    Inherits GenericBGBatch
    Private RowTax() As DataRow

    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ActionCommand = New SqlClient.SqlCommand
        ConnectionType = DBConnectionType.MSSQL
    End Sub
    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ActionCommand = New SqlClient.SqlCommand
        ConnectionType = DBConnectionType.MSSQL
        Try
            SetFieldValuesToFieldMembers(Nothing)
        Catch ex As BGBatchNotFoundException
            Throw ex
        Catch ex As BGBatchOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            Dim sql As String = "SELECT * FROM " & Me.Table & " WHERE " & Me.Condition
            Dim cmd As New SqlClient.SqlCommand(sql, CType(Me.Connection, SqlClient.SqlConnection))
            cmd.Transaction = CType(Me.Transaction, SqlClient.SqlTransaction)
            Dim ResultReader As SqlClient.SqlDataReader
            ResultReader = cmd.ExecuteReader()
            If (ResultReader.HasRows = True) Then
                ResultReader.Read()
                MyBase.SetFieldValuesToFieldMembers(ResultReader)
                If ResultReader.Read Then
                    ResultReader.Close()
                    cmd.Dispose()
                    Throw New BGBatchOverflowException(Me.Condition)
                End If
                ResultReader.Close()
                cmd.Dispose()
            Else
                ResultReader.Close()
                cmd.Dispose()
                Throw New BGBatchNotFoundException(Me.Condition)
            End If

        Catch ex As BGBatchNotFoundException
            Throw ex
        Catch ex As BGBatchOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    Public Shared Function CheckStockAvailable(ByVal TempCon As IDbConnection) As Boolean
        Dim ReturnValue As Boolean
        Dim Cmd As SqlClient.SqlCommand
        Dim tempdr As SqlClient.SqlDataReader
        Try
            Cmd = New SqlClient.SqlCommand
            With Cmd
                .Connection = CType(TempCon, SqlClient.SqlConnection)
                .CommandText = "Select Count(BatchCode) from BGBatches Where Stock>0"
                .CommandType = CommandType.Text
                .CommandTimeout = 0
            End With
            tempdr = Cmd.ExecuteReader
            If tempdr.Read Then
                If IsDBNull(tempdr(0)) Then
                    ReturnValue = False
                ElseIf tempdr(0) = 0 Then
                    ReturnValue = False
                Else
                    ReturnValue = True
                End If
            End If
            tempdr.Close()
            Return ReturnValue
        Catch ex As Exception
            Throw ex
        Finally
            If tempdr.IsClosed = False Then
                tempdr.Close()
            End If
            Cmd.Dispose()
        End Try
    End Function
    Public Shared Function GetLastBatchCode(ByVal TempCon As IDbConnection, ByVal TempTrans As IDbTransaction) As Long
        Dim Cmd As SqlClient.SqlCommand
        Dim tempdr As SqlClient.SqlDataReader
        Dim MaxBatchCode As Integer
        Try
            Cmd = New SqlClient.SqlCommand
            With Cmd
                .Connection = CType(TempCon, SqlClient.SqlConnection)
                .Transaction = CType(TempTrans, SqlClient.SqlTransaction)
                .CommandText = "Select Max(Batchcode) from BGBatches with (updlock)"
                .CommandType = CommandType.Text
                .CommandTimeout = 0
            End With
            tempdr = Cmd.ExecuteReader
            If tempdr.Read Then
                If IsDBNull(tempdr(0)) = False Then
                    MaxBatchCode = CType(tempdr(0), Integer)
                End If
            End If
            tempdr.Close()
            Return MaxBatchCode
        Catch ex As Exception
            Throw ex
        Finally
            If tempdr.IsClosed = False Then
                tempdr.Close()
            End If
            Cmd.Dispose()
        End Try
    End Function
    Private Sub UpdateFreestockValue(ByVal itemcostpercentage As Double)
        Try
            Me.FreeStockTaxatCost = 0
            Me.FreeStockValueatCost = 0
            Me.FreeStockTaxatPurchaseprice = 0
            Me.FreeStockValueatPurchaseprice = 0
            Me.FreeStockTaxatSalePrice = 0
            Me.FreeStockValueatSaleprice = 0
            If Me.FreeStock > 0 Then
                If (Me.ItemCost > 0) Then
                    Me.FreeStockValueatCost = Me.FreeStock * Me.ItemCost / Me.PurchaseUnit
                ElseIf (Me.ItemCost <= 0 And Me.PurchasePrice > 0) Then
                    Me.FreeStockValueatCost = Me.FreeStock * Me.PurchasePrice / Me.PurchaseUnit
                ElseIf (Me.ItemCost <= 0 And Me.PurchasePrice = 0 And Me.SalePrice > 0) Then
                    Me.FreeStockValueatCost = Me.FreeStock * (((Me.SalePrice * itemcostpercentage) / 100) / Me.PurchaseUnit)
                End If
                Me.FreeStockValueatSaleprice = Me.SalePrice * Me.FreeStock / Me.SaleUnit
                If (Me.PurchasePrice > 0) Then
                    Me.FreeStockValueatPurchaseprice = Me.FreeStock * Me.PurchasePrice / Me.PurchaseUnit
                Else
                    Me.FreeStockValueatPurchaseprice = Me.FreeStockValueatCost
                End If
                If Fennoren.Util1.DSTax Is Nothing Then
                    Throw New Exception("Tax Data not Found")
                End If

                If Fennoren.Util1.DSTax.Tables.Count <= 0 Then
                    Throw New Exception("Tax Data not Found")
                End If
                RowTax = Fennoren.Util1.DSTax.Tables(0).Select("TaxCode=" & CStr(Me.PurchaseTaxCode))
                If RowTax.Length = 0 Then
                    If Fennoren.Util1.DSInvalidTax IsNot Nothing Then
                        If Fennoren.Util1.DSInvalidTax.Tables.Count > 0 Then
                            RowTax = Fennoren.Util1.DSInvalidTax.Tables(0).Select("TaxCode=" & CStr(Me.PurchaseTaxCode))
                            If RowTax.Length <> 0 Then
                                Throw New Exception("Invalid Purchase Tax")
                            End If
                        End If
                    End If
                    Throw New Exception("Purchase Tax not Found")
                End If

                Dim TaxDetail As Fennoren.TaxStruct
                With TaxDetail
                    .Taxcode = CType(RowTax(0).Item("Taxcode"), Integer)
                    .Description = CType(RowTax(0).Item("Description"), String)
                    .Centralsalestax = CType(RowTax(0).Item("Centralsalestax"), Double)
                    .Localsalestax = CType(RowTax(0).Item("Localsalestax"), Double)
                    .Surcharge = CType(RowTax(0).Item("Surcharge"), Double)
                    .Taxonmrp = CType(RowTax(0).Item("Taxonmrp"), Double)
                    .Mrpinclusive = CType(RowTax(0).Item("Mrpinclusive"), Double)
                    .Taxmode = CType(RowTax(0).Item("Taxmode"), Integer)
                    .TaxApplicable = CType(RowTax(0).Item("TaxApplicable"), Integer)
                    .CESS = CType(RowTax(0).Item("CESS"), Double)
                    .Inactive = CType(RowTax(0).Item("Inactive"), Boolean)
                End With
                If TaxDetail.Localsalestax > 0 And TaxDetail.Centralsalestax > 0 Then
                    Me.FreeStockTaxatCost = (Me.FreeStockValueatCost * (TaxDetail.Centralsalestax / 100)) + (Me.FreeStockValueatCost + (Me.FreeStockValueatCost * (TaxDetail.Centralsalestax / 100))) * (TaxDetail.Localsalestax / 100)
                    Me.FreeStockTaxatPurchaseprice = (Me.FreeStockValueatPurchaseprice * (TaxDetail.Centralsalestax / 100)) + (Me.FreeStockValueatPurchaseprice + (Me.FreeStockValueatPurchaseprice * (TaxDetail.Centralsalestax / 100))) * (TaxDetail.Localsalestax / 100)
                    Me.FreeStockTaxatSalePrice = (Me.FreeStockValueatSaleprice * (TaxDetail.Centralsalestax / 100)) + (Me.FreeStockValueatSaleprice + (Me.FreeStockValueatSaleprice * (TaxDetail.Centralsalestax / 100))) * (TaxDetail.Localsalestax / 100)
                ElseIf TaxDetail.Localsalestax > 0 Then
                    Me.FreeStockTaxatCost = Me.FreeStockValueatCost * (TaxDetail.Localsalestax / 100)
                    Me.FreeStockTaxatPurchaseprice = Me.FreeStockValueatPurchaseprice * (TaxDetail.Localsalestax / 100)
                    Me.FreeStockTaxatSalePrice = Me.FreeStockValueatSaleprice * (TaxDetail.Localsalestax / 100)
                ElseIf TaxDetail.Centralsalestax > 0 Then
                    Me.FreeStockTaxatCost = Me.FreeStockValueatCost * (TaxDetail.Centralsalestax / 100)
                    Me.FreeStockTaxatPurchaseprice = Me.FreeStockValueatPurchaseprice * (TaxDetail.Centralsalestax / 100)
                    Me.FreeStockTaxatSalePrice = Me.FreeStockValueatSaleprice * (TaxDetail.Centralsalestax / 100)
                ElseIf TaxDetail.Taxonmrp > 0 Then
                    Me.FreeStockTaxatCost = Me.FreeStock * (Me.MRP / Me.PurchaseUnit) * (TaxDetail.Taxonmrp / 100)
                    Me.FreeStockTaxatPurchaseprice = Me.FreeStock * (Me.MRP / Me.PurchaseUnit) * (TaxDetail.Taxonmrp / 100)
                    Me.FreeStockTaxatSalePrice = Me.FreeStock * (Me.MRP / Me.PurchaseUnit) * (TaxDetail.Taxonmrp / 100)
                End If
            End If
        Catch ex As TaxNotFoundException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    Public Shared Function UpdateFreestockValue(ByVal Batchcode As Long, ByVal ItemcostPercentage As Double, ByVal TempCon As IDbConnection, Optional ByVal TempTrans As IDbTransaction = Nothing)
        Try
            Dim BGBatch As BGBatch
            BGBatch = New BGBatch("BatchCode=" & CStr(Batchcode), TempCon, TempTrans, False)
            BGBatch.UpdateFreestockValue(ItemcostPercentage)
            BGBatch.Update()
        Catch ex As Exception
            Throw ex
        Finally

        End Try
    End Function
    Public Sub UpdateStockValue(ByVal ItemcostPercentage As Double)
        Try
            Dim tempcode As Integer
            tempcode = Me.BatchCode
            If Not Me.Stock = 0 Then
                Me.StockExist = 1
            Else
                Me.StockExist = 0
            End If
            If Me.PurchaseUnit = 0 Then
                Me.PurchaseUnit = 1
            End If
            Me.GrsStkValueatCost = 0
            Me.TaxStkValueatCost = 0
            Me.NetStkValueatCost = 0
            Me.CSTStkValue = 0
            Me.GrsStkValueatSale = 0
            Me.TaxStkValueatSale = 0
            Me.NetStkValueatSale = 0
            Me.GrsStkValueatPurchase = 0
            Me.TaxStkValueatPurchase = 0
            Me.NetStkValueatPurchase = 0

            If (Me.ItemCost > 0) Then
                Me.GrsStkValueatCost = Me.Stock * Me.ItemCost / Me.PurchaseUnit
            ElseIf (Me.ItemCost <= 0 And Me.PurchasePrice > 0) Then
                Me.GrsStkValueatCost = Me.Stock * Me.PurchasePrice / Me.PurchaseUnit
            ElseIf (Me.ItemCost <= 0 And Me.PurchasePrice = 0 And Me.SalePrice > 0) Then
                Me.GrsStkValueatCost = Me.Stock * (((Me.SalePrice * ItemcostPercentage) / 100) / Me.PurchaseUnit)
            End If
            If Fennoren.Util1.DSTax Is Nothing Then
                Throw New Exception("Tax Data not Found")
            End If

            If Fennoren.Util1.DSTax.Tables.Count <= 0 Then
                Throw New Exception("Tax Data not Found")
            End If
            RowTax = Fennoren.Util1.DSTax.Tables(0).Select("TaxCode=" & CStr(Me.PurchaseTaxCode))
            If RowTax.Length = 0 Then
                If Fennoren.Util1.DSInvalidTax IsNot Nothing Then
                    If Fennoren.Util1.DSInvalidTax.Tables.Count > 0 Then
                        RowTax = Fennoren.Util1.DSInvalidTax.Tables(0).Select("TaxCode=" & CStr(Me.PurchaseTaxCode))
                        If RowTax.Length <> 0 Then
                            Throw New Exception("Invalid Purchase Tax")
                        End If
                    End If
                End If
                Throw New Exception("Purchase Tax not Found")
            End If

            Dim TaxDetail As Fennoren.TaxStruct
            With TaxDetail
                .Taxcode = CType(RowTax(0).Item("Taxcode"), Integer)
                .Description = CType(RowTax(0).Item("Description"), String)
                .Centralsalestax = CType(RowTax(0).Item("Centralsalestax"), Double)
                .Localsalestax = CType(RowTax(0).Item("Localsalestax"), Double)
                .Surcharge = CType(RowTax(0).Item("Surcharge"), Double)
                .Taxonmrp = CType(RowTax(0).Item("Taxonmrp"), Double)
                .Mrpinclusive = CType(RowTax(0).Item("Mrpinclusive"), Double)
                .Taxmode = CType(RowTax(0).Item("Taxmode"), Integer)
                .TaxApplicable = CType(RowTax(0).Item("TaxApplicable"), Integer)
                .CESS = CType(RowTax(0).Item("CESS"), Double)
                .Inactive = CType(RowTax(0).Item("Inactive"), Boolean)
            End With
            If TaxDetail.Localsalestax > 0 And TaxDetail.Centralsalestax > 0 Then
                Me.TaxStkValueatCost = (Me.GrsStkValueatCost * (TaxDetail.Centralsalestax / 100)) + (Me.GrsStkValueatCost + (Me.GrsStkValueatCost * (TaxDetail.Centralsalestax / 100))) * (TaxDetail.Localsalestax / 100)
            ElseIf TaxDetail.Localsalestax > 0 Then
                Me.TaxStkValueatCost = Me.GrsStkValueatCost * (TaxDetail.Localsalestax / 100)
            ElseIf TaxDetail.Centralsalestax > 0 Then
                Me.TaxStkValueatCost = Me.GrsStkValueatCost * (TaxDetail.Centralsalestax / 100)
            ElseIf TaxDetail.Taxonmrp > 0 Then
                Me.TaxStkValueatCost = Me.Stock * (Me.MRP / Me.PurchaseUnit) * (TaxDetail.Taxonmrp / 100)
            End If
            If TaxDetail.Centralsalestax > 0 Then
                Me.CSTStkValue = Me.GrsStkValueatCost * (TaxDetail.Centralsalestax / 100)
            End If
            Me.NetStkValueatCost = Me.GrsStkValueatCost + Me.TaxStkValueatCost
            Me.GrsStkValueatSale = Me.SalePrice * Me.Stock / Me.SaleUnit
            If TaxDetail.Localsalestax > 0 And TaxDetail.Centralsalestax > 0 Then
                Me.TaxStkValueatSale = (Me.GrsStkValueatSale * (TaxDetail.Centralsalestax / 100)) + (Me.GrsStkValueatSale + (Me.GrsStkValueatSale * (TaxDetail.Centralsalestax / 100))) * (TaxDetail.Localsalestax / 100)
            ElseIf TaxDetail.Localsalestax > 0 Then
                Me.TaxStkValueatSale = Me.GrsStkValueatSale * (TaxDetail.Localsalestax / 100)
            ElseIf TaxDetail.Centralsalestax > 0 Then
                Me.TaxStkValueatSale = Me.GrsStkValueatSale * (TaxDetail.Centralsalestax / 100)
            ElseIf TaxDetail.Taxonmrp > 0 Then
                Me.TaxStkValueatSale = Me.Stock * (Me.MRP / Me.PurchaseUnit) * (TaxDetail.Taxonmrp / 100)
            End If
            Me.NetStkValueatSale = Me.GrsStkValueatSale + Me.TaxStkValueatSale
            If Me.PurchasePrice > 0 Then
                Me.GrsStkValueatPurchase = Me.Stock * Me.PurchasePrice / Me.PurchaseUnit
            Else
                Me.GrsStkValueatPurchase = Me.GrsStkValueatCost
            End If
            If TaxDetail.Localsalestax > 0 And TaxDetail.Centralsalestax > 0 Then
                Me.TaxStkValueatPurchase = (Me.GrsStkValueatPurchase * (TaxDetail.Centralsalestax / 100)) + (Me.GrsStkValueatPurchase + (Me.GrsStkValueatPurchase * (TaxDetail.Centralsalestax / 100))) * (TaxDetail.Localsalestax / 100)
            ElseIf TaxDetail.Localsalestax > 0 Then
                Me.TaxStkValueatPurchase = Me.GrsStkValueatPurchase * (TaxDetail.Localsalestax / 100)
            ElseIf TaxDetail.Centralsalestax > 0 Then
                Me.TaxStkValueatPurchase = Me.GrsStkValueatPurchase * (TaxDetail.Centralsalestax / 100)
            ElseIf TaxDetail.Taxonmrp > 0 Then
                Me.TaxStkValueatPurchase = Me.Stock * (Me.MRP / Me.PurchaseUnit) * (TaxDetail.Taxonmrp / 100)
            End If
            Me.NetStkValueatPurchase = Me.GrsStkValueatPurchase + Me.TaxStkValueatPurchase
            Me.UpdateFreestockValue(ItemcostPercentage)
        Catch ex As TaxNotFoundException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    Public Shared Function UpdateStockValue(ByVal Batchcode As Long, ByVal ItemcostPercentage As Double, ByVal TempCon As IDbConnection, Optional ByVal TempTrans As IDbTransaction = Nothing)
        Try
            Dim BGBatch As BGBatch
            BGBatch = New BGBatch("BatchCode=" & CStr(Batchcode), TempCon, TempTrans, False)
            BGBatch.UpdateStockValue(ItemcostPercentage)
            BGBatch.Update()
        Catch ex As Exception
            Throw ex
        Finally

        End Try
    End Function
    Public Shared Sub CreateMonthEndBatch(ByVal MonthofStatistics As Date, ByVal TempCon As IDbConnection, Optional ByVal TempTrans As IDbTransaction = Nothing, Optional ByVal Criteria As String = Nothing)
        Dim MonthEndCmd As SqlCommand
        Dim sql As String
        Try
            sql = "insert into MonthEndBGBatches"
            sql = sql & " select dateadd(m,-1,@MonthofStatistics)as MonthofStatistics,BGBatches.* from BgBatches"
            If Criteria IsNot Nothing Then
                sql = sql & " where ProductCode in (Select ProductCode from Products where " & Criteria & " )"
            End If
            MonthEndCmd = New SqlCommand
            With MonthEndCmd
                .Connection = CType(TempCon, SqlClient.SqlConnection)
                If TempTrans IsNot Nothing Then
                    .Transaction = CType(TempTrans, SqlClient.SqlTransaction)
                End If
                .CommandText = sql
                .CommandType = CommandType.Text
                .CommandTimeout = 0
                .Parameters.Add("@MonthofStatistics", SqlDbType.DateTime).Value = MonthofStatistics.Date
            End With
            MonthEndCmd.ExecuteNonQuery()
            MonthEndCmd.Dispose()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

End Class
<Serializable()> Public Class BGTransferDetail
    Inherits GenericBGTransferDetail
    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ActionCommand = New SqlClient.SqlCommand
        ConnectionType = DBConnectionType.MSSQL
    End Sub
    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ActionCommand = New SqlClient.SqlCommand
        ConnectionType = DBConnectionType.MSSQL
        Try
            SetFieldValuesToFieldMembers(Nothing)
        Catch ex As BGTransferDetailNotFoundException
            Throw ex
        Catch ex As BGTransferDetailOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            Dim sql As String = "SELECT * FROM " & Me.Table & " WHERE " & Me.Condition
            Dim cmd As New SqlClient.SqlCommand(sql, CType(Me.Connection, SqlClient.SqlConnection))
            cmd.Transaction = CType(Me.Transaction, SqlClient.SqlTransaction)
            Dim ResultReader As SqlClient.SqlDataReader
            ResultReader = cmd.ExecuteReader()
            If (ResultReader.HasRows = True) Then
                ResultReader.Read()
                MyBase.SetFieldValuesToFieldMembers(ResultReader)
                If ResultReader.Read Then
                    ResultReader.Close()
                    cmd.Dispose()
                    Throw New BGTransferDetailOverflowException(Me.Condition)
                End If
                ResultReader.Close()
                cmd.Dispose()
            Else
                ResultReader.Close()
                cmd.Dispose()
                Throw New BGTransferDetailNotFoundException(Me.Condition)
            End If

        Catch ex As BGTransferDetailNotFoundException
            Throw ex
        Catch ex As BGTransferDetailOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

End Class
<Serializable()> Public Class BGTransferHeader
    Inherits GenericBGTransferHeader
    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ActionCommand = New SqlClient.SqlCommand
        ConnectionType = DBConnectionType.MSSQL
    End Sub
    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ActionCommand = New SqlClient.SqlCommand
        ConnectionType = DBConnectionType.MSSQL
        Try
            SetFieldValuesToFieldMembers(Nothing)
        Catch ex As BGTransferHeaderNotFoundException
            Throw ex
        Catch ex As BGTransferHeaderOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            Dim sql As String = "SELECT * FROM " & Me.Table & " WHERE " & Me.Condition
            Dim cmd As New SqlClient.SqlCommand(sql, CType(Me.Connection, SqlClient.SqlConnection))
            cmd.Transaction = CType(Me.Transaction, SqlClient.SqlTransaction)
            Dim ResultReader As SqlClient.SqlDataReader
            ResultReader = cmd.ExecuteReader()
            If (ResultReader.HasRows = True) Then
                ResultReader.Read()
                MyBase.SetFieldValuesToFieldMembers(ResultReader)
                If ResultReader.Read Then
                    ResultReader.Close()
                    cmd.Dispose()
                    Throw New BGTransferHeaderOverflowException(Me.Condition)
                End If
                ResultReader.Close()
                cmd.Dispose()
            Else
                ResultReader.Close()
                cmd.Dispose()
                Throw New BGTransferHeaderNotFoundException(Me.Condition)
            End If

        Catch ex As BGTransferHeaderNotFoundException
            Throw ex
        Catch ex As BGTransferHeaderOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

End Class
