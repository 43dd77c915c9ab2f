Option Strict Off
Imports fennoren.Win.ShopaidExceptions
Imports System.Data.SqlClient

''' <summary>
''' Loads one DayEnd row by condition, optionally under an update lock, and offers shared helpers
''' that query the latest day end and roll daily totals forward.
''' </summary>
<Serializable()> Public Class DayEnd
    Inherits GenericDayend

    Public Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Me.ActionCommand = New SqlCommand
        Me.ConnectionType = DBConnectionType.MSSQL
    End Sub

    ''' <summary>
    ''' Reads the row during construction; IsLockRequired goes to the base class and later selects
    ''' the locking form of the query.
    ''' </summary>
    Public Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.ActionCommand = New SqlCommand
        Me.ConnectionType = DBConnectionType.MSSQL
        Try
            SetFieldValuesToFieldMembers(Nothing)
        Catch ex As DayEndNotFoundException
            Throw ex
        Catch ex As DayEndOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        Dim TempCmd As SqlClient.SqlCommand
        Dim sql As String
        Dim TempReader As SqlClient.SqlDataReader
        Try
            ' With IsLockRequired, Condition "A=1" gives SELECT * FROM <Table> WITH (UPDLOCK)
            ' WHERE A=1. SQL Server keeps that update lock until the transaction ends, so it only
            ' lasts past this read when Transaction is set.
            If IsLockRequired = True Then
                sql = "SELECT * FROM " & Me.Table & " WITH (UPDLOCK) WHERE " & Me.Condition
            Else
                sql = "SELECT * FROM " & Me.Table & " WHERE " & Me.Condition
            End If
            TempCmd = New SqlClient.SqlCommand(sql, CType(Connection, SqlClient.SqlConnection))
            TempCmd.Transaction = CType(Me.Transaction, SqlClient.SqlTransaction)
            TempReader = TempCmd.ExecuteReader
            If TempReader.HasRows Then
                TempReader.Read()
                MyBase.SetFieldValuesToFieldMembers(TempReader)
                ' Rows past the first mean the condition is not unique; the first row's values are
                ' already copied into the members.
                If TempReader.Read Then
                    TempReader.Close()
                    TempCmd.Dispose()
                    Throw New DayEndOverflowException(Me.Condition)
                Else
                    TempReader.Close()
                    TempCmd.Dispose()
                    Exit Sub
                End If
            Else
                TempReader.Close()
                TempCmd.Dispose()
                Throw New DayEndNotFoundException(Me.Condition)
            End If
        Catch ex As DayEndNotFoundException
            Throw ex
        Catch ex As DayEndOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally
            ' Releases the reader and command when an exception skipped the explicit closes.
            If TempReader IsNot Nothing AndAlso TempReader.IsClosed = False Then TempReader.Close()
            If TempCmd IsNot Nothing Then TempCmd.Dispose()
        End Try
    End Sub


    ''' <summary>
    ''' Returns a DataSet holding every DayEnd row whose DayEndDate equals the table's maximum, so
    ''' several rows come back when that date repeats. An empty table gives a NULL maximum, which
    ''' equals nothing, so the result table has no rows.
    ''' </summary>
    Public Shared Function GetLastRecord(ByVal TempCon As IDbConnection, Optional ByVal TempTrans As IDbTransaction = Nothing) As DataSet
        Dim TempCmd As SqlCommand
        Dim TempAdapater As SqlDataAdapter
        Dim TempDs As DataSet
        Try
            TempCmd = New SqlCommand
            TempCmd.Connection = CType(TempCon, SqlConnection)

            If Not TempTrans Is Nothing Then TempCmd.Transaction = CType(TempTrans, SqlTransaction)
            TempCmd.CommandText = ("select * from DayEnd where DayEndDate =(select max(DayEndDate) from DayEnd)")
            TempCmd.CommandType = CommandType.Text
            ' A CommandTimeout of 0 lets the query run without a time limit; every helper below
            ' uses this setting.
            TempCmd.CommandTimeout = 0
            TempAdapater = New SqlDataAdapter
            TempAdapater.SelectCommand = TempCmd
            TempDs = New DataSet
            ' Fill opens the connection itself if it is closed and closes it again afterwards.
            TempAdapater.Fill(TempDs)
            Return TempDs
        Catch ex As Exception
            Throw ex
        Finally
            TempCmd.Dispose()
            TempAdapater = Nothing
        End Try

    End Function
    ''' <summary>
    ''' Returns True only when a row for DayendDate has Processed=1. The date is written as a
    ''' two-digit month/day/year literal, so the server's date settings decide how it is read.
    ''' </summary>
    Public Shared Function IsDayEndProcessed(ByVal DayendDate As Date, ByVal TempCon As IDbConnection, Optional ByVal TempTrans As IDbTransaction = Nothing) As Boolean
        Dim TempCmd As SqlCommand
        Try
            TempCmd = New SqlCommand
            TempCmd.Connection = CType(TempCon, SqlConnection)
            If Not TempTrans Is Nothing Then TempCmd.Transaction = CType(TempTrans, SqlTransaction)
            TempCmd.CommandText = ("if exists (select * from Dayend where Processed=1 and DayEndDate='" & Format(DayendDate, "MM/dd/yy") & "') select 1 as status else select 0 as status")
            TempCmd.CommandType = CommandType.Text
            TempCmd.CommandTimeout = 0
            ' The batch returns 1 or 0, which converts to True or False.
            Return CType(TempCmd.ExecuteScalar, Boolean)
        Catch ex As Exception
            Throw ex
        Finally
            TempCmd.Dispose()
        End Try
    End Function
    ''' <summary>
    ''' Returns True when the row for DayendDate has ModifiedDate equal to DayendDate or unset.
    ''' UpdateTransForPrevDay sets ModifiedDate to the next day, so after it runs this returns False
    ''' for that date.
    ''' </summary>
    Public Shared Function IsTransForPrevDay(ByVal DayendDate As Date, ByVal TempCon As IDbConnection, Optional ByVal TempTrans As IDbTransaction = Nothing) As Boolean
        Dim TempCmd As SqlCommand

        Try
            Dim TempSql As String = "if  exists (select * from Dayend where (Dayenddate=ModifiedDate or ModifiedDate is null) and DayendDate='" & Format(DayendDate, "MM/dd/yy") & "')  select 1 as status else select 0 as status"
            TempCmd = New SqlCommand
            TempCmd.Connection = CType(TempCon, SqlConnection)
            If Not TempTrans Is Nothing Then TempCmd.Transaction = CType(TempTrans, SqlTransaction)
            TempCmd.CommandText = TempSql
            TempCmd.CommandType = CommandType.Text
            TempCmd.CommandTimeout = 0
            Return CType(TempCmd.ExecuteScalar, Boolean)
        Catch ex As Exception
            Throw ex
        Finally
            TempCmd.Dispose()
        End Try

    End Function
    ''' <summary>
    ''' Runs three updates on one command in order: it stamps the DayEnd row, then DivisionTrans and
    ''' SupplierTrans for MonthofStatistics. The three only commit or roll back together when
    ''' TempTrans is supplied.
    ''' </summary>
    Public Shared Function UpdateTransForPrevDay(ByVal DayendDate As Date, ByVal MonthofStatistics As Date, ByVal TempCon As IDbConnection, Optional ByVal TempTrans As IDbTransaction = Nothing) As String
        Dim TempCmd As SqlCommand
        Try
            Dim TempSql As String
            TempCmd = New SqlCommand
            TempCmd.Connection = CType(TempCon, SqlConnection)
            If Not TempTrans Is Nothing Then TempCmd.Transaction = CType(TempTrans, SqlTransaction)
            TempCmd.CommandType = CommandType.Text
            TempCmd.CommandTimeout = 0
            ' ModifiedDate becomes DayendDate plus one day, which is what IsTransForPrevDay tests
            ' for.
            TempSql = " Update DayEnd set ModifiedDate=dateadd(d,1,'" & Format(DayendDate, "MM/dd/yy") & "') where DayendDate='" & Format(DayendDate, "MM/dd/yy") & "'" & ControlChars.CrLf
            TempCmd.CommandText = TempSql
            TempCmd.ExecuteNonQuery()
            ' Each today value is added to its previous-day total and then set to 0, with NULL
            ' counted as 0: previous 100 and today 25 become 125 and 0. SQL Server computes every
            ' right-hand side from the old row values, so the reset does not affect the sum.
            TempSql = " Update DivisionTrans Set Salevaluepreviousday=isnull(Salevaluepreviousday,0)+isnull(Salevaluetoday,0),Salevaluetoday=0," & ControlChars.CrLf
            TempSql = TempSql & " SalesTaxcollecteduptopreviousday=isnull(SalesTaxcollecteduptopreviousday,0)+isnull(SalesTaxcollectedtoday,0),SalesTaxcollectedtoday=0," & ControlChars.CrLf
            TempSql = TempSql & " Purchasevaluepreviousday=isnull(Purchasevaluepreviousday,0)+isnull(Purchasevaluetoday,0),Purchasevaluetoday=0," & ControlChars.CrLf
            TempSql = TempSql & " PurchaseTaxcollecteduptopreviousday=isnull(PurchaseTaxcollecteduptopreviousday,0)+isnull(PurchaseTaxcollectedtoday,0),PurchaseTaxcollectedtoday=0" & ControlChars.CrLf
            TempSql = TempSql & " where monthofstatistics='" & Format(MonthofStatistics, "MM/dd/yy") & "'"
            TempCmd.CommandText = TempSql
            TempCmd.ExecuteNonQuery()
            ' Rolls supplier purchase value and tax paid forward in the same way, for the same
            ' month.
            TempSql = " Update SupplierTrans Set Purchasevalueuptopreviousday=isnull(Purchasevalueuptopreviousday,0)+isnull(Purchasevaluetoday,0),Purchasevaluetoday=0," & ControlChars.CrLf
            TempSql = TempSql & " Taxpaiduptopreviousday=isnull(Taxpaiduptopreviousday,0)+isnull(Taxpaidtoday,0),Taxpaidtoday=0 " & ControlChars.CrLf
            TempSql = TempSql & " where monthofstatistics='" & Format(MonthofStatistics, "MM/dd/yy") & "'"
            TempCmd.CommandText = TempSql
            TempCmd.ExecuteNonQuery()
        Catch ex As Exception
            Throw ex
        Finally
            TempCmd.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Returns the latest DayendDate, or the server's current date and time when the table is
    ''' empty, because isnull replaces the NULL maximum.
    ''' </summary>
    Public Shared Function GetLastProcessDate(ByVal Con As IDbConnection, Optional ByVal Trans As IDbTransaction = Nothing) As Date
        Try
            Dim TempCmd As New SqlCommand
            TempCmd.Connection = CType(Con, SqlConnection)
            If Not Trans Is Nothing Then TempCmd.Transaction = CType(Trans, SqlTransaction)
            TempCmd.CommandText = "select isnull(max(DayendDate),getdate()) from Dayend"
            TempCmd.CommandType = CommandType.Text
            TempCmd.CommandTimeout = 0
            Return CDate(TempCmd.ExecuteScalar)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
End Class
