Option Explicit On

Imports System
Imports System.Data
Imports System.Data.SqlDbType
Imports System.Data.SqlClient
Imports Fennoren.Validations2
Imports Fennoren.DShopaid.Util
Imports Fennoren.DShopaidExceptions
''' <summary>
''' SQL Server form of the base Outlet record. Constructing it with a Condition loads the single
''' matching row through the override below.
''' </summary>
<Serializable()> Public Class Outlet
    Inherits GenericOutlet

#Region " Members "
#End Region

#Region " Constructor "
    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        MyBase.ActionCommand = New SqlCommand()
        MyBase.ConnectionType = DBConnectionType.MSSQL
    End Sub

    ''' <summary>
    ''' Loads at construction; a Condition matching no row or several rows makes the constructor
    ''' throw the not-found or overflow exception.
    ''' </summary>
    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        MyBase.ActionCommand = New SqlCommand()
        MyBase.ConnectionType = DBConnectionType.MSSQL
        Try
            SetFieldValuesToFieldMembers(Nothing)
        Catch ex As OutletNotFoundException
            Throw ex
        Catch ex As OutletOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
#End Region

#Region " Methods "
    ''' <summary>
    ''' Selects from Table under Condition, adding UPDLOCK when IsLockRequired is set, and passes
    ''' the first row to the base mapping. Exactly one row is accepted.
    ''' </summary>
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Dim Command As SqlCommand
        Dim Query As String
        Dim SqlReader As SqlDataReader
        Try
            If MyBase.IsLockRequired Then
                Query = ("SELECT * FROM " + (MyBase.Table + (" WITH (UPDLOCK) WHERE " + MyBase.Condition)))
            Else
                Query = ("SELECT * FROM " + (MyBase.Table + (" WHERE " + MyBase.Condition)))
            End If
            ' The CType casts throw InvalidCastException if the base holds a connection or
            ' transaction from another provider. A Nothing Transaction casts to Nothing and the
            ' command then runs without a transaction.
            Command = New SqlCommand(Query, CType(MyBase.Connection, SqlConnection))
            Command.Transaction = CType(MyBase.Transaction, SqlTransaction)
            SqlReader = Command.ExecuteReader
            If SqlReader.HasRows Then
                SqlReader.Read()
                MyBase.SetFieldValuesToFieldMembers(SqlReader)
                ' A second row means Condition is not unique; the fields already hold the first
                ' row when the overflow exception is raised.
                If SqlReader.Read Then
                    SqlReader.Close()
                    Command.Dispose()
                    Throw New OutletOverflowException(MyBase.Condition)
                End If
                ' On the success path the reader and command are released here; the Finally block
                ' then finds the reader already closed.
                SqlReader.Close()
                Command.Dispose()
            Else
                SqlReader.Close()
                Command.Dispose()
                Throw New OutletNotFoundException(MyBase.Condition)
            End If
        Catch ex As OutletNotFoundException
            Throw ex
        Catch ex As OutletOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally
            If SqlReader IsNot Nothing AndAlso Not SqlReader.IsClosed Then SqlReader.Close()
            If Command IsNot Nothing Then Command.Dispose()
        End Try
    End Sub
#End Region

End Class

''' <summary>
''' SQL Server form of the base Packing record, loaded by the same one-row rule as Outlet.
''' </summary>
<Serializable()> Public Class Packing
    Inherits GenericPacking

#Region " Members "
#End Region

#Region " Constructor "
    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        MyBase.ActionCommand = New SqlCommand()
        MyBase.ConnectionType = DBConnectionType.MSSQL
    End Sub

    ''' <summary>
    ''' Construction performs the load, so a missing or duplicated packing row surfaces as an
    ''' exception from New.
    ''' </summary>
    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        MyBase.ActionCommand = New SqlCommand()
        MyBase.ConnectionType = DBConnectionType.MSSQL
        Try
            SetFieldValuesToFieldMembers(Nothing)
        Catch ex As PackingNotFoundException
            Throw ex
        Catch ex As PackingOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
#End Region

#Region " Methods "
    ''' <summary>
    ''' Honours IsLockRequired with UPDLOCK and accepts only a single matching row.
    ''' </summary>
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Dim Command As SqlCommand
        Dim Query As String
        Dim SqlReader As SqlDataReader
        Try
            If MyBase.IsLockRequired Then
                Query = ("SELECT * FROM " + (MyBase.Table + (" WITH (UPDLOCK) WHERE " + MyBase.Condition)))
            Else
                Query = ("SELECT * FROM " + (MyBase.Table + (" WHERE " + MyBase.Condition)))
            End If
            Command = New SqlCommand(Query, CType(MyBase.Connection, SqlConnection))
            Command.Transaction = CType(MyBase.Transaction, SqlTransaction)
            SqlReader = Command.ExecuteReader
            If SqlReader.HasRows Then
                SqlReader.Read()
                MyBase.SetFieldValuesToFieldMembers(SqlReader)
                ' Extra rows are an error rather than being silently skipped.
                If SqlReader.Read Then
                    SqlReader.Close()
                    Command.Dispose()
                    Throw New PackingOverflowException(MyBase.Condition)
                End If
                SqlReader.Close()
                Command.Dispose()
            Else
                SqlReader.Close()
                Command.Dispose()
                Throw New PackingNotFoundException(MyBase.Condition)
            End If
        Catch ex As PackingNotFoundException
            Throw ex
        Catch ex As PackingOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally
            If SqlReader IsNot Nothing AndAlso Not SqlReader.IsClosed Then SqlReader.Close()
            If Command IsNot Nothing Then Command.Dispose()
        End Try
    End Sub
#End Region

End Class

''' <summary>
''' SQL Server form of the base PasswordHistory record, loaded by the one-row rule.
''' </summary>
<Serializable()> Public Class PasswordHistory
    Inherits GenericPasswordHistory

#Region " Members "
#End Region

#Region " Constructor "
    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        MyBase.ActionCommand = New SqlCommand()
        MyBase.ConnectionType = DBConnectionType.MSSQL
    End Sub

    ''' <summary>
    ''' Accepts IsLockRequired and passes it to the base, but the load below never reads it.
    ''' </summary>
    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        MyBase.ActionCommand = New SqlCommand()
        MyBase.ConnectionType = DBConnectionType.MSSQL
        Try
            SetFieldValuesToFieldMembers(Nothing)
        Catch ex As PasswordHistoryNotFoundException
            Throw ex
        Catch ex As PasswordHistoryOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
#End Region

#Region " Methods "
    ''' <summary>
    ''' This override has no lock branch, so the select never carries UPDLOCK, whatever
    ''' IsLockRequired holds.
    ''' </summary>
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Dim Command As SqlCommand
        Dim Query As String
        Dim SqlReader As SqlDataReader
        Try
            Query = ("SELECT * FROM " + (MyBase.Table + (" WHERE " + MyBase.Condition)))
            Command = New SqlCommand(Query, CType(MyBase.Connection, SqlConnection))
            Command.Transaction = CType(MyBase.Transaction, SqlTransaction)
            SqlReader = Command.ExecuteReader
            If SqlReader.HasRows Then
                SqlReader.Read()
                MyBase.SetFieldValuesToFieldMembers(SqlReader)
                ' A Condition that matches several history rows raises the overflow exception, so
                ' it must single out one entry.
                If SqlReader.Read Then
                    SqlReader.Close()
                    Command.Dispose()
                    Throw New PasswordHistoryOverflowException(MyBase.Condition)
                End If
                SqlReader.Close()
                Command.Dispose()
            Else
                SqlReader.Close()
                Command.Dispose()
                Throw New PasswordHistoryNotFoundException(MyBase.Condition)
            End If
        Catch ex As PasswordHistoryNotFoundException
            Throw ex
        Catch ex As PasswordHistoryOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally
            If SqlReader IsNot Nothing AndAlso Not SqlReader.IsClosed Then SqlReader.Close()
            If Command IsNot Nothing Then Command.Dispose()
        End Try
    End Sub
#End Region

End Class


''' <summary>
''' SQL Server form of the base PaymentSlipInfo record, loaded by the one-row rule.
''' </summary>
<Serializable()> Public Class PaymentSlipInfo
    Inherits GenericPaymentSlipInfo

#Region " Members "
#End Region

#Region " Constructor "
    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        MyBase.ActionCommand = New SqlCommand()
        MyBase.ConnectionType = DBConnectionType.MSSQL
    End Sub

    ''' <summary>
    ''' As elsewhere, construction fails with the not-found or overflow exception unless Condition
    ''' matches exactly one row.
    ''' </summary>
    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        MyBase.ActionCommand = New SqlCommand()
        MyBase.ConnectionType = DBConnectionType.MSSQL
        Try
            SetFieldValuesToFieldMembers(Nothing)
        Catch ex As PaymentSlipInfoNotFoundException
            Throw ex
        Catch ex As PaymentSlipInfoOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
#End Region

#Region " Methods "
    ''' <summary>
    ''' Builds the query without a lock hint, and closes the reader and command separately in each
    ''' branch instead of in a Finally block.
    ''' </summary>
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            Dim Query As String
            Query = ("SELECT * FROM " + (MyBase.Table + (" WHERE " + MyBase.Condition)))
            Dim Command As SqlCommand = New SqlCommand(Query, CType(MyBase.Connection, SqlConnection))
            Command.Transaction = CType(MyBase.Transaction, SqlTransaction)
            Dim SqlReader As SqlDataReader = Command.ExecuteReader
            If SqlReader.HasRows Then
                SqlReader.Read()
                MyBase.SetFieldValuesToFieldMembers(SqlReader)
                ' A second row raises the overflow exception after the first row's values have
                ' been mapped.
                If SqlReader.Read Then
                    SqlReader.Close()
                    Command.Dispose()
                    Throw New PaymentSlipInfoOverflowException(MyBase.Condition)
                End If
                SqlReader.Close()
                Command.Dispose()
            Else
                SqlReader.Close()
                Command.Dispose()
                Throw New PaymentSlipInfoNotFoundException(MyBase.Condition)
            End If
        Catch ex As PaymentSlipInfoNotFoundException
            Throw ex
        Catch ex As PaymentSlipInfoOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
#End Region

End Class

''' <summary>
''' SQL Server form of the base PCBatch record. Besides the one-row load it computes the batch's
''' stock values at cost and at sale from prices, units and tax data.
''' </summary>
<Serializable()> Public Class PCBatch
    Inherits GenericPCBatch

#Region " Members "
    ''' <summary>
    ''' Holds the tax rows matched by the most recent UpdateStockValue lookup; every call overwrites
    ''' it.
    ''' </summary>
    Private RowTax() As DataRow
#End Region

#Region " Constructor "
    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        MyBase.ActionCommand = New SqlCommand()
        MyBase.ConnectionType = DBConnectionType.MSSQL
    End Sub

    ''' <summary>
    ''' Loads the batch at construction and throws if Condition matches no batch or several.
    ''' </summary>
    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        MyBase.ActionCommand = New SqlCommand()
        MyBase.ConnectionType = DBConnectionType.MSSQL
        Try
            SetFieldValuesToFieldMembers(Nothing)
        Catch ex As PCBatchNotFoundException
            Throw ex
        Catch ex As PCBatchOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
#End Region

#Region " Methods "
    ''' <summary>
    ''' The load ignores IsLockRequired and never adds UPDLOCK; it accepts exactly one row.
    ''' </summary>
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Dim Command As SqlCommand
        Dim Query As String
        Dim SqlReader As SqlDataReader
        Try
            Query = ("SELECT * FROM " + (MyBase.Table + (" WHERE " + MyBase.Condition)))
            Command = New SqlCommand(Query, CType(MyBase.Connection, SqlConnection))
            Command.Transaction = CType(MyBase.Transaction, SqlTransaction)
            SqlReader = Command.ExecuteReader
            If SqlReader.HasRows Then
                SqlReader.Read()
                MyBase.SetFieldValuesToFieldMembers(SqlReader)
                If SqlReader.Read Then
                    SqlReader.Close()
                    Command.Dispose()
                    Throw New PCBatchOverflowException(MyBase.Condition)
                End If
                SqlReader.Close()
                Command.Dispose()
            Else
                SqlReader.Close()
                Command.Dispose()
                Throw New PCBatchNotFoundException(MyBase.Condition)
            End If
        Catch ex As PCBatchNotFoundException
            Throw ex
        Catch ex As PCBatchOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally
            If SqlReader IsNot Nothing AndAlso Not SqlReader.IsClosed Then SqlReader.Close()
            If Command IsNot Nothing Then Command.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Recomputes the seven stock value fields from Stock, the price fields and the tax code. Every
    ''' value is first reset to 0, so a path that matches no branch leaves that value at 0. The cost
    ''' side and the sale side each apply the same tax rules. ItemcostPercentage is used only when
    ''' both ItemCost and PurchasePrice are absent.
    ''' </summary>
    Public Sub UpdateStockValue(ByVal ItemcostPercentage As Double)
        Try
            Dim BatchCode As Integer = Me.BatchCode
            ' A PurchaseUnit of 0 is replaced with 1 and written back to the record, so the
            ' divisions below never divide by zero.
            If Me.PurchaseUnit = 0 Then Me.PurchaseUnit = 1
            Me.GrossValueAtCost = 0
            Me.TaxValueAtCost = 0
            Me.NetValueAtCost = 0
            Me.CSTvalueAtCost = 0
            Me.GrossValueAtSale = 0
            Me.TaxValueAtSale = 0
            Me.NetValueAtSale = 0
            ' Picks the cost basis in order: ItemCost, then PurchasePrice, then a percentage of
            ' SalePrice. For example, Stock 10, PurchaseUnit 2 and ItemCost 30 give 10 × 30 / 2 =
            ' 150.
            If Me.ItemCost > 0 Then
                Me.GrossValueAtCost = Me.Stock * Me.ItemCost / Me.PurchaseUnit
            ElseIf Me.ItemCost <= 0 And Me.PurchasePrice > 0 Then
                Me.GrossValueAtCost = Me.Stock * Me.PurchasePrice / Me.PurchaseUnit
            ElseIf Me.ItemCost <= 0 And Me.PurchasePrice = 0 And Me.SalePrice > 0 Then
                ' Estimates cost from the sale price. For example, Stock 10, SalePrice 50,
                ' ItemcostPercentage 80 and PurchaseUnit 1 give 10 × (50 × 80 / 100 / 1) = 400.
                Me.GrossValueAtCost = Me.Stock * (Me.SalePrice * ItemcostPercentage / 100 / Me.PurchaseUnit)
            End If
            ' The shared tax table must be loaded before this method runs; otherwise the
            ' calculation stops with "Tax Data not Found".
            If Util1.DSTax Is Nothing Then Throw New Exception("Tax Data not Found")
            If Util1.DSTax.Tables.Count <= 0 Then Throw New Exception("Tax Data not Found")
            ' Filters the first tax table with a DataTable.Select expression. For example,
            ' PurchaseTaxCode 4 gives "TaxCode=4". Only the first match is used below.
            RowTax = Util1.DSTax.Tables(0).Select("TaxCode=" + CStr(Me.PurchaseTaxCode))
            ' When the code is missing from the valid tax table, the invalid-tax table decides
            ' which message is raised. A code listed there gives "Invalid Purchase Tax"; any other
            ' code, or an unloaded invalid-tax table, gives "Purchase Tax not Found".
            If RowTax.Length = 0 Then
                If Not Util1.DSInvalidTax Is Nothing Then
                    If Util1.DSInvalidTax.Tables.Count > 0 Then
                        RowTax = Util1.DSInvalidTax.Tables(0).Select("TaxCode=" + CStr(Me.PurchaseTaxCode))
                        ' This throw leaves the block, so the not-found throw below runs only when
                        ' the code is in neither table.
                        If RowTax.Length <> 0 Then Throw New Exception("Invalid Purchase Tax")
                    End If
                End If
                Throw New Exception("Purchase Tax not Found")
            End If
            ' Copies the matched row into a TaxStruct. Each CType throws InvalidCastException if
            ' its column holds DBNull.
            Dim TaxInfo As TaxStruct
            TaxInfo.Taxcode = CType(RowTax(0).Item("Taxcode"), Integer)
            TaxInfo.Description = CType(RowTax(0).Item("Description"), String)
            TaxInfo.Centralsalestax = CType(RowTax(0).Item("Centralsalestax"), Double)
            TaxInfo.Localsalestax = CType(RowTax(0).Item("Localsalestax"), Double)
            TaxInfo.Surcharge = CType(RowTax(0).Item("Surcharge"), Double)
            TaxInfo.Taxonmrp = CType(RowTax(0).Item("Taxonmrp"), Double)
            TaxInfo.Mrpinclusive = CType(RowTax(0).Item("Mrpinclusive"), Double)
            TaxInfo.Taxmode = CType(RowTax(0).Item("Taxmode"), Integer)
            TaxInfo.TaxApplicable = CType(RowTax(0).Item("TaxApplicable"), Integer)
            TaxInfo.CESS = CType(RowTax(0).Item("CESS"), Double)
            TaxInfo.Inactive = CType(RowTax(0).Item("Inactive"), Boolean)

            ' When both rates apply they compound: the local rate is charged on the value plus the
            ' central tax. For example, gross 400, central 2 and local 5 give 8 + 408 × 0.05 =
            ' 28.4.
            If TaxInfo.Localsalestax > 0 And TaxInfo.Centralsalestax > 0 Then
                Me.TaxValueAtCost = Me.GrossValueAtCost * (TaxInfo.Centralsalestax / 100) + (Me.GrossValueAtCost + Me.GrossValueAtCost * (TaxInfo.Centralsalestax / 100)) * (TaxInfo.Localsalestax / 100)
            ElseIf TaxInfo.Localsalestax > 0 Then
                Me.TaxValueAtCost = Me.GrossValueAtCost * (TaxInfo.Localsalestax / 100)
            ElseIf TaxInfo.Centralsalestax > 0 Then
                Me.TaxValueAtCost = Me.GrossValueAtCost * (TaxInfo.Centralsalestax / 100)
            ElseIf TaxInfo.Taxonmrp > 0 Then
                ' The MRP-based tax is used only when neither sales rate is positive. It is
                ' charged on Stock × MRP / PurchaseUnit rather than on the gross value.
                Me.TaxValueAtCost = Me.Stock * (Me.MRP / Me.PurchaseUnit) * (TaxInfo.Taxonmrp / 100)
            End If
            ' The central tax share is recorded separately whenever the central rate is positive,
            ' even though it is also included in the total tax above. In the example, it is 8.
            If TaxInfo.Centralsalestax > 0 Then
                Me.CSTvalueAtCost = Me.GrossValueAtCost * (TaxInfo.Centralsalestax / 100)
            End If
            ' Net cost is gross plus tax; in the example, 400 + 28.4 = 428.4.
            Me.NetValueAtCost = Me.GrossValueAtCost + Me.TaxValueAtCost
            ' The sale side divides by SaleUnit, which, unlike PurchaseUnit, is not forced to be
            ' non-zero.
            Me.GrossValueAtSale = Me.SalePrice * Me.Stock / Me.SaleUnit
            ' Applies the same four-way rate rule to the sale value. For example, gross 500 at
            ' central 2 and local 5 gives 10 + 510 × 0.05 = 35.5.
            If TaxInfo.Localsalestax > 0 And TaxInfo.Centralsalestax > 0 Then
                Me.TaxValueAtSale = Me.GrossValueAtSale * (TaxInfo.Centralsalestax / 100) + (Me.GrossValueAtSale + Me.GrossValueAtSale * (TaxInfo.Centralsalestax / 100)) * (TaxInfo.Localsalestax / 100)
            ElseIf TaxInfo.Localsalestax > 0 Then
                Me.TaxValueAtSale = Me.GrossValueAtSale * (TaxInfo.Localsalestax / 100)
            ElseIf TaxInfo.Centralsalestax > 0 Then
                Me.TaxValueAtSale = Me.GrossValueAtSale * (TaxInfo.Centralsalestax / 100)
            ElseIf TaxInfo.Taxonmrp > 0 Then
                ' The MRP-based sale tax also divides by PurchaseUnit, so it equals the MRP-based
                ' cost tax.
                Me.TaxValueAtSale = Me.Stock * (Me.MRP / Me.PurchaseUnit) * (TaxInfo.Taxonmrp / 100)
            End If
            ' Net sale value is gross sale value plus sale tax.
            Me.NetValueAtSale = Me.GrossValueAtSale + Me.TaxValueAtSale
        Catch ex As TaxNotFoundException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
#End Region

End Class

''' <summary>
''' SQL Server form of the base PendingCCN record, loaded by the one-row rule.
''' </summary>
<Serializable()> Public Class PendingCCN
    Inherits GenericPendingCCN

#Region " Members "
#End Region

#Region " Constructor "
    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        MyBase.ActionCommand = New SqlCommand()
        MyBase.ConnectionType = DBConnectionType.MSSQL
    End Sub

    ''' <summary>
    ''' Construction loads the row and throws the not-found or overflow exception unless Condition
    ''' matches exactly one row.
    ''' </summary>
    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        MyBase.ActionCommand = New SqlCommand()
        MyBase.ConnectionType = DBConnectionType.MSSQL
        Try
            SetFieldValuesToFieldMembers(Nothing)
        Catch ex As PendingCCNNotFoundException
            Throw ex
        Catch ex As PendingCCNOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
#End Region

#Region " Methods "
    ''' <summary>
    ''' Adds UPDLOCK when IsLockRequired is set, so the pending row stays locked for the rest of the
    ''' caller's transaction.
    ''' </summary>
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Dim Command As SqlCommand
        Dim Query As String
        Dim SqlReader As SqlDataReader
        Try
            If MyBase.IsLockRequired Then
                Query = ("SELECT * FROM " + (MyBase.Table + (" WITH (UPDLOCK) WHERE " + MyBase.Condition)))
            Else
                Query = ("SELECT * FROM " + (MyBase.Table + (" WHERE " + MyBase.Condition)))
            End If
            Command = New SqlCommand(Query, CType(MyBase.Connection, SqlConnection))
            Command.Transaction = CType(MyBase.Transaction, SqlTransaction)
            SqlReader = Command.ExecuteReader
            If SqlReader.HasRows Then
                SqlReader.Read()
                MyBase.SetFieldValuesToFieldMembers(SqlReader)
                ' A second matching row raises the overflow exception after the first row has been
                ' mapped.
                If SqlReader.Read Then
                    SqlReader.Close()
                    Command.Dispose()
                    Throw New PendingCCNOverflowException(MyBase.Condition)
                End If
                SqlReader.Close()
                Command.Dispose()
            Else
                SqlReader.Close()
                Command.Dispose()
                Throw New PendingCCNNotFoundException(MyBase.Condition)
            End If
        Catch ex As PendingCCNNotFoundException
            Throw ex
        Catch ex As PendingCCNOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally
            If SqlReader IsNot Nothing AndAlso Not SqlReader.IsClosed Then SqlReader.Close()
            If Command IsNot Nothing Then Command.Dispose()
        End Try
    End Sub
#End Region

End Class

''' <summary>
''' SQL Server form of the base PendingDoorDelivery record, loaded by the one-row rule.
''' </summary>
<Serializable()> Public Class PendingDoorDelivery
    Inherits GenericPendingDoorDelivery

#Region " Members "
#End Region

#Region " Constructor "
    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        MyBase.ActionCommand = New SqlCommand()
        MyBase.ConnectionType = DBConnectionType.MSSQL
    End Sub

    ''' <summary>
    ''' Loads at construction; a Condition matching zero or several pending deliveries makes New
    ''' throw.
    ''' </summary>
    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        MyBase.ActionCommand = New SqlCommand()
        MyBase.ConnectionType = DBConnectionType.MSSQL
        Try
            SetFieldValuesToFieldMembers(Nothing)
        Catch ex As PendingDoorDeliveryNotFoundException
            Throw ex
        Catch ex As PendingDoorDeliveryOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
#End Region

#Region " Methods "
    ''' <summary>
    ''' This override never applies UPDLOCK, even when IsLockRequired was passed to the constructor.
    ''' </summary>
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Dim Command As SqlCommand
        Dim Query As String
        Dim SqlReader As SqlDataReader
        Try
            Query = ("SELECT * FROM " + (MyBase.Table + (" WHERE " + MyBase.Condition)))
            Command = New SqlCommand(Query, CType(MyBase.Connection, SqlConnection))
            Command.Transaction = CType(MyBase.Transaction, SqlTransaction)
            SqlReader = Command.ExecuteReader
            If SqlReader.HasRows Then
                SqlReader.Read()
                MyBase.SetFieldValuesToFieldMembers(SqlReader)
                ' More than one matching row raises the overflow exception rather than picking one
                ' of them.
                If SqlReader.Read Then
                    SqlReader.Close()
                    Command.Dispose()
                    Throw New PendingDoorDeliveryOverflowException(MyBase.Condition)
                End If
                SqlReader.Close()
                Command.Dispose()
            Else
                SqlReader.Close()
                Command.Dispose()
                Throw New PendingDoorDeliveryNotFoundException(MyBase.Condition)
            End If
        Catch ex As PendingDoorDeliveryNotFoundException
            Throw ex
        Catch ex As PendingDoorDeliveryOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally
            If SqlReader IsNot Nothing AndAlso Not SqlReader.IsClosed Then SqlReader.Close()
            If Command IsNot Nothing Then Command.Dispose()
        End Try
    End Sub
#End Region

End Class
