Imports System
Imports System.Data
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Drawing
Imports System.Windows.Forms
Imports System.Management
Imports System.Security.Cryptography
Imports Microsoft.VisualBasic
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraBars
Imports FarPoint.Win
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.Model
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Excel
Imports Excel = FarPoint.Excel
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports System.IO.Stream
Imports System.IO.BinaryWriter
Imports Fennoren.Win.Shopaid4Sql
Imports WsExpressionParser
Imports System.Math
Imports Fennoren.Win.ShopaidExceptions
Imports WsCreditCardValidator4Plutus
Imports System.Web
Imports System.Windows.Forms.VisualStyles.VisualStyleElement.DateTimePicker
Imports Fennoren.Win.DShopaid.InwardCopies
Imports System.Text.RegularExpressions.Regex
Imports Fennoren.Win.DShopaid.ReportDesigner
Imports System.Web.HttpServerUtility
Imports Fennoren.DShopaid
Imports Fennoren.DShopaid.Data4Sql
#If VER = "SpectraStd" Then
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win.Spread.Model
#Else
Imports Fennoren.Win.ShopAid.Spread
#End If

Partial Public Class Util

    ''' <summary>
    ''' Records a stock adjustment for one batch as a ProductSaleInformation row under series
    ''' TransId 17, adds its value to the month's ProductTrans temporary stock, advances the
    ''' terminal 1 counter and returns the bill number. Every read and write uses Con and Trans, so
    ''' the caller decides whether all of it is committed or rolled back. A GrnDate left at its
    ''' default of #1/1/2001# means no date was given.
    ''' </summary>
    Public Shared Function UpdateTempStock(ByVal Bcode As Long, ByVal Qty As Double, ByVal AdjustmentMode As String, ByVal Con As IDbConnection, ByVal Trans As IDbTransaction, Optional ByVal PPrice As Double = 0, Optional ByVal PtaxCode As Short = 0, Optional ByVal SPrice As Double = 0, Optional ByVal StaxCode As Short = 0, Optional ByVal MRP As Double = 0, Optional ByVal AdjustmentType As String = "", Optional ByVal GrnDate As Date = #1/1/2001#, Optional ByVal ModificationCount As Integer = 0) As String
        Dim b As Batch
        Dim PSi2 As ProductTrans
        Dim DummyTime As DateTime
        Dim Ns As NumberSeries
        Dim Ns4Terminal As NumberSeries4Terminal
        Dim StrBillNo As String = ""
        Try
            Ns = New NumberSeries("TransId=17", Con, Trans, False)

            Ns4Terminal = New NumberSeries4Terminal(Con, Trans)
            Dim BillNo As Long = Ns4Terminal.GetLastCode(Con, Trans, "TerminalNo=1 and SeriesName='" & Ns.SeriesName & "'") + 1
            ' Whatever the Batch constructor throws for an unknown code passes straight to the
            ' caller.
            b = New Batch("BatchCode=" & Bcode, Con, Trans, False, True)


            Dim Psi As New ProductSaleInformation(Con, Trans)
            Psi.SeriesTransID = 17
            Psi.Terminalnumber = 1
            Psi.Productcode = b.ProductCode
            ' The bill number is the series name, then "01", then BillNo padded to six digits. For
            ' example, BillNo 42 gives SeriesName & "01000042". This is one digit more than the
            ' five used for sales order numbers.
            Psi.BNumber = Ns.SeriesName & "01" & Format(Val(BillNo), "000000")
            StrBillNo = Psi.BNumber
            Psi.BillNumber = Val(BillNo)
            Psi.SeriesName = Ns.SeriesName

            ' The default GrnDate means today's date and the current time are used.
            If GrnDate = #1/1/2001# Then
                Psi.Transactiondate = Format(GetDate(Nothing, Nothing, ""), "dd/MM/yy")
                Psi.Transactiontime = GetDateTime(Nothing, Nothing)
                Try

                    ' ProductTrans rows are keyed by product and the first of the month in
                    ' MM/01/yy form. Any exception from this lookup leads to CreateProductTrans
                    ' and one retry. If the retry fails, that error propagates.
                    PSi2 = New ProductTrans("ProductCode=" & Val(b.ProductCode) & " and MonthofStatistics='" & Format(Util.GetDate(Nothing, Nothing, ""), "MM/01/yy") & "'", Con, Trans, False)
                Catch ex As Exception
                    CreateProductTrans(Util.GetDate(Nothing, Nothing, ""), b.ProductCode, Con, Trans, Nothing, True)

                    PSi2 = New ProductTrans("ProductCode=" & Val(b.ProductCode) & " and MonthofStatistics='" & Format(Util.GetDate(Nothing, Nothing, ""), "MM/01/yy") & "'", Con, Trans, False)
                End Try

            Else
                Psi.Transactiondate = Format(GrnDate, "dd/MM/yy")

                DummyTime = GetDateTime(Nothing, Nothing)
                ' The time combines the GRN day, the current hour and minute, and GrnDate's own
                ' seconds and milliseconds. For example, a GrnDate at 00:00:30 and a current time
                ' of 14:07 give 14:07:30 on the GRN day.
                Psi.Transactiontime = New Date(GrnDate.Year, GrnDate.Month, GrnDate.Day, DummyTime.Hour, DummyTime.Minute, GrnDate.Second, GrnDate.Millisecond)
                Try

                    PSi2 = New ProductTrans("ProductCode=" & Val(b.ProductCode) & " and MonthofStatistics='" & Format(GrnDate, "MM/01/yy") & "'", Con, Trans, True)
                Catch ex As Exception
                    CreateProductTrans(GrnDate, b.ProductCode, Con, Trans, Nothing, True)

                    PSi2 = New ProductTrans("ProductCode=" & Val(b.ProductCode) & " and MonthofStatistics='" & Format(GrnDate, "MM/01/yy") & "'", Con, Trans, True)
                End Try
            End If

            Psi.AdjustmentMode = AdjustmentMode
            Psi.Quantity = Qty
            Psi.Batchcode = Bcode
            If b.BatchDescription IsNot Nothing Then Psi.Batchdescription = b.BatchDescription

            ' Each optional price, tax code and MRP replaces the batch value only when it is
            ' non-zero. Passing 0 therefore always falls back to the batch value and can never
            ' store a zero.
            If PPrice <> 0 Then
                Psi.PurchasePrice = PPrice
            Else
                Psi.PurchasePrice = b.PurchasePrice
            End If

            If PtaxCode <> 0 Then
                Psi.PurchaseTaxCode = PtaxCode
            Else
                Psi.PurchaseTaxCode = b.PurchaseTaxCode
            End If

            If SPrice <> 0 Then
                Psi.Rate = SPrice
            Else
                Psi.Rate = b.SalePrice
            End If

            If StaxCode <> 0 Then
                Psi.Salestaxcode = StaxCode
            Else
                Psi.Salestaxcode = b.SalesTaxCode
            End If

            Psi.Purchaseunit = b.PurchaseUnit
            Psi.Itemcost = b.ItemCost
            Psi.Saleunit = b.SaleUnit

            If MRP <> 0 Then
                Psi.MRP = MRP
            Else
                Psi.MRP = b.MRP
            End If

            ' A blank or whitespace-only AdjustmentType leaves the field at its default.
            If Trim(AdjustmentType) <> "" Then Psi.Adjustmenttype = AdjustmentType

            ' The amount is quantity times item cost, divided by the purchase unit. For example,
            ' Qty 12, ItemCost 60 and Purchaseunit 10 give 72.
            Psi.Transactionamount = ((Psi.Quantity * Psi.Itemcost) / Psi.Purchaseunit)
            Psi.Username = UserName
            Psi.IsStatisticsUpdated = True

            ' A negative Qty lowers the month's temporary stock value by the same rule.
            PSi2.TemporaryStockValue = PSi2.TemporaryStockValue + Psi.Transactionamount


            PSi2.Update()

            ' The modification count is stored only when it is positive.
            If ModificationCount > 0 Then Psi.TempID = ModificationCount


            '''''''''''''Checking the date against the current date and logging backdated entries ***************
            If Format(Psi.Transactiondate, "dd/MM/yy") <> Format(GetServerDate(Nothing, Nothing), "dd/MM/yy") Then
                If Val(GetOptionParameter(1, "Use Operating Date", True, False, Nothing, Nothing, Nothing)) = 0 Then
                    WriteBackDatedlog(Psi.SeriesTransID, Psi.BNumber, Psi.Transactiondate, 1, 0, 0, False, Con, Trans)
                ElseIf String.IsNullOrEmpty(GetOptionParameter(1, "Set Operating Date", False, False, Nothing, Nothing, Nothing)) = True Then
                    WriteBackDatedlog(Psi.SeriesTransID, Psi.BNumber, Psi.Transactiondate, 1, 0, 0, False, Con, Trans)
                ElseIf Format(Psi.Transactiondate, "dd/MM/yy") <> Format(CDate(GetOptionParameter(1, "Set Operating Date", False, False, Nothing, Nothing, Nothing)), "dd/MM/yy") Then
                    WriteBackDatedlog(Psi.SeriesTransID, Psi.BNumber, Psi.Transactiondate, 1, 0, 0, False, Con, Trans)
                Else
                    WriteBackDatedlog(Psi.SeriesTransID, Psi.BNumber, Psi.Transactiondate, 2, 0, 0, False, Con, Trans)
                End If
            End If

            ' Psi is saved before the counter, and both writes sit inside Trans, so a later
            ' failure rolls both back together.
            Psi.Update()
            Ns4Terminal = New NumberSeries4Terminal("TerminalNo=1 and SeriesName='" & Ns.SeriesName & "'", Con, Trans, True)
            ' The counter is set to the BillNo computed at the start, not incremented again.
            Ns4Terminal.LastBillNo = BillNo
            Ns4Terminal.Update()
            Return StrBillNo
        Catch ex As Exception
            Throw (ex)
        End Try
    End Function

    ''' <summary>
    ''' The string is built from ServerIP and Database. Connection Timeout is in seconds, and
    ''' MultipleActiveResultSets lets one connection keep several readers open at once.
    ''' </summary>
    Public Shared Function GetConnectionString() As String


        Return "workstation id=" & ServerIP & "; packet size=4096; user id=sa; password=YOUR_PASSWORD; data source=" & ServerIP & "; persist security info=False; initial catalog=" & Database & "; Connection Timeout=10000; MultipleActiveResultSets=True"
    End Function

    '***This function is called every time for a new connection.A new connection is opened and closed here for every new connection string.***
    Public Shared Function GetDataSet4Query(ByVal QueryString As String, Optional ByVal Database As String = Nothing) As DataSet
        Dim Da As IDbDataAdapter
        Dim Cmd As IDbCommand
        Dim Con As IDbConnection
        Dim Ds As DataSet
        Try
            Con = GetConnection()
            Con.Open()
            ' When Database is given, only this call's connection switches catalog.
            If Not Database Is Nothing Then Con.ChangeDatabase(Database)

            Cmd = GetCommand()
            Cmd.Connection = Con
            Cmd.CommandText = QueryString
            Cmd.CommandType = CommandType.Text
            ' A CommandTimeout of 0 lets the query run with no time limit.
            Cmd.CommandTimeout = 0

            Da = GetDataAdapter()
            Da.SelectCommand = Cmd

            Ds = New DataSet()
            Da.Fill(Ds)
            Return Ds
        Catch ex As Exception
            ' Callers see only an ApplicationException carrying the original message, not the
            ' original exception type.
            Throw (New ApplicationException(ex.Message))
        Finally
            If Cmd IsNot Nothing Then Cmd.Dispose()
            Con.Close()
        End Try
    End Function

    ''' <summary>
    ''' This matches GetConnectionString except that Min Pool Size=20 keeps at least 20 connections
    ''' in the pool once it has been created.
    ''' </summary>
    Public Shared Function GetUnlimitedConnectionString() As String


        Return "workstation id=" & ServerIP & "; packet size=4096; user id=YOUR_USER; password=YOUR_PASSWORD; data source=" & ServerIP & "; persist security info=False; initial catalog=" & Database & "; Connection Timeout=10000; MultipleActiveResultSets=True;Min Pool Size=20"

    End Function

    Public Shared Function GetUnlimitedConnection() As IDbConnection
        ' Each call returns a new, unopened connection, and the caller must open and close it.
        Return New SqlClient.SqlConnection(GetUnlimitedConnectionString)
    End Function


    '***Runs a query on a new connection built from the pooled connection string. The connection is closed when the query is done.***

    Public Shared Function GetDataSet4Querywithactiveconnection(ByVal QueryString As String) As DataSet
        Dim Da As IDbDataAdapter
        Dim Cmd As IDbCommand
        Dim Con As IDbConnection
        Dim Ds As DataSet

        Try
            ' This differs from GetDataSet4Query only in using the pooled connection string and in
            ' having no catalog switch.
            Con = GetUnlimitedConnection()
            Con.Open()
            Cmd = GetCommand()
            Cmd.Connection = Con
            Cmd.CommandText = QueryString
            Cmd.CommandType = CommandType.Text
            Cmd.CommandTimeout = 0

            Da = GetDataAdapter()
            Da.SelectCommand = Cmd

            Ds = New DataSet()
            Da.Fill(Ds)
            Return Ds
        Catch ex As Exception
            Throw (New ApplicationException(ex.Message))
        Finally
            If Cmd IsNot Nothing Then Cmd.Dispose()
            Con.Close()
        End Try
    End Function

    Public Shared Function GetDataSet4StoredProcedure(ByVal StoredProcedureName As String, ByVal ParameterValue As String, ByVal ParameterName As String) As DataSet
        'This procedure will pass one parameter to a stored procedure.
        Dim Da As IDbDataAdapter
        Dim Cmd As IDbCommand
        Try
            Dim Con As IDbConnection
            Dim aParam As IDbDataParameter
            Con = GetConnection()
            Cmd = GetCommand()


            Cmd.Connection = Con
            Cmd.CommandText = StoredProcedureName
            Cmd.CommandType = CommandType.StoredProcedure
            Cmd.CommandTimeout = 0

            'Insert Parameters into Command Parameters Collection
            aParam = Cmd.CreateParameter
            aParam.ParameterName = ParameterName
            aParam.Value = ParameterValue
            Cmd.Parameters.Add(aParam)

            'Create the Data Adapter
            Da = GetDataAdapter()
            Da.SelectCommand = Cmd

            'Create the Data Set and Fill it with records
            Dim Ds As New DataSet
            Da.Fill(Ds)

            Return Ds
        Catch ex As Exception
            Throw (New ApplicationException(ex.Message))
        Finally
            Cmd.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Returns the first column of the first row as a string. The table and field names are
    ''' bracketed as identifiers, but Condition is inserted as raw SQL and must be a complete WHERE
    ''' expression. No rows makes Rows(0) throw, which is rethrown as ApplicationException. A DBNull
    ''' value returns Nothing.
    ''' </summary>
    Public Shared Function GetValue(ByVal Table As String, ByVal RequiredField As String, ByVal Condition As String) As String

        Dim Da As IDbDataAdapter
        Dim Cmd As IDbCommand
        Dim Con As IDbConnection
        Dim Ds As DataSet
        Dim Dt As DataTable
        Dim ReturnValue As String
        Dim SqlString As String
        Try
            Con = GetConnection()
            SqlString = "SELECT [" & RequiredField & "] FROM [" & Table & "] WHERE " & Condition
            Cmd = GetCommand()
            Cmd.Connection = Con
            Cmd.CommandText = SqlString
            Da = GetDataAdapter()
            Da.SelectCommand = Cmd
            Ds = New DataSet()
            Da.Fill(Ds)
            Dt = Ds.Tables(0)
            If Not IsDBNull(Dt.Rows(0)(0)) Then
                ReturnValue = Dt.Rows(0)(0)
            End If
            Return ReturnValue
        Catch ex As Exception
            Throw (New ApplicationException(ex.Message))
        End Try
    End Function

    ''' <summary>
    ''' Returns the highest value of ColName, or 0 when nothing matches. It uses the caller's
    ''' connection and transaction when Con is given. Otherwise it opens its own connection and
    ''' closes it at the end.
    ''' </summary>
    Public Shared Function GetLastCode(ByVal TableName As String, ByVal ColName As String, Optional ByVal criteria As String = Nothing, Optional ByVal Con As IDbConnection = Nothing, Optional ByVal Trans As IDbTransaction = Nothing) As Object
        Dim LastCode As Object = 0
        Dim Cmd As IDbCommand
        Dim Reader As IDataReader
        Dim MastercodeValue As Integer
        Dim OwnsCon As Boolean = Con Is Nothing
        Try
            Dim TableNameUpper As String
            If Con Is Nothing Then
                Con = GetConnection()
                Con.Open()
            End If

            Cmd = GetCommand()
            Cmd.Connection = Con
            Cmd.Transaction = Trans

            TableNameUpper = UCase(TableName)
            Select Case TableNameUpper
                ' For these master tables, the function first finds the largest Masterid among
                ' rows with a numeric code and then replaces any passed criteria with that row.
                ' The result is therefore the code of the newest master row, not the largest code.
                ' For example, Masterid 7 with code "12" and Masterid 9 with code "10" give 10.
                Case "SUPPLIERS", "MANUFACTURERS", "DIVISIONS", "TRANSPORTMASTER", "SUBCATEGORY", "CATEGORYMASTER", "EMPLOYEE"

                    Cmd.CommandText = "Select isnull(Max(Masterid),0) from " & TableName & " where Isnumeric(" & ColName & ")=1"
                    Reader = Cmd.ExecuteReader()
                    If Reader.Read Then
                        If Not IsDBNull(Reader.Item(0)) Then
                            MastercodeValue = Reader.Item(0)
                        Else
                            MastercodeValue = 0
                        End If
                    End If
                    Reader.Close()
                    criteria = "Masterid=" & MastercodeValue & " and Isnumeric(" & ColName & ")=1"

            End Select
            ' An empty string counts as Nothing here, so it also means no filter. Without criteria
            ' the plain Max is taken. With criteria the column is cast to numeric and then to int,
            ' so "9" and "10" compare as numbers and give 10. A non-numeric value in the filtered
            ' rows makes the cast fail.
            If criteria = Nothing Then
                Cmd.CommandText = "Select isnull(Max(" & ColName & "),0) from " & TableName
            Else
                Cmd.CommandText = "Select isnull(Max(cast(cast(" & ColName & " as numeric) as int)),0) from " & TableName & " Where " & criteria
            End If
            Reader = Cmd.ExecuteReader()
            If Reader.Read Then
                If Not IsDBNull(Reader.Item(0)) Then
                    LastCode = Reader.Item(0)
                Else
                    LastCode = 0
                End If
            End If
            Reader.Close()
            Return LastCode
        Catch ex As Exception
            Throw (New ApplicationException(ex.Message))
        Finally
            If Reader IsNot Nothing AndAlso Reader.IsClosed = False Then
                Reader.Close()
            End If
            If Cmd IsNot Nothing Then Cmd.Dispose()
            ' Only a connection this call opened is closed, so a caller's connection stays open.
            If OwnsCon AndAlso Con IsNot Nothing Then Con.Close()
        End Try
    End Function

    ''' <summary>
    ''' Returns "code = name" for the row with the highest CodeColName, for example "15 = Salt", or
    ''' "- = -" when there is none. When altCodeColumn is given, the code part is that column's
    ''' value instead. An empty criteria string counts as Nothing and means no filter.
    ''' </summary>
    Public Shared Function GetLastMasterCodeAndName(ByVal TableName As String, ByVal CodeColName As String, ByVal NamecolName As String, Optional ByVal Con As IDbConnection = Nothing, Optional ByVal altCodeColumn As String = Nothing, Optional ByVal criteria As String = Nothing) As String
        Dim LastCode As Object
        Dim LastAltCode As Object
        Dim LastCodeExist As Boolean = False
        Dim Cmd As IDbCommand
        Dim Reader As IDataReader
        Dim ReturnValue As String = ""
        Dim OwnsCon As Boolean = Con Is Nothing
        Try
            If Con Is Nothing Then
                Con = GetConnection()
                Con.Open()
            End If
            Cmd = GetCommand()
            Cmd.Connection = Con

            If criteria = Nothing Then
                Cmd.CommandText = "Select Max(" & CodeColName & ") from " & TableName
            Else
                Cmd.CommandText = "Select Max(" & CodeColName & ") from " & TableName & " Where " & criteria
            End If
            Reader = Cmd.ExecuteReader()

            If Reader.Read Then
                If Not IsDBNull(Reader.Item(0)) Then

                    LastCode = Reader.Item(0)
                    LastCodeExist = True
                End If
            End If
            Reader.Close()

            If LastCodeExist Then
                If altCodeColumn = Nothing Then
                    ' The highest code is placed unquoted in the WHERE clause, so CodeColName must
                    ' hold numeric values. If several rows share that code, only the first row
                    ' read is used.
                    Cmd.CommandText = "Select " & NamecolName & " from " & TableName & " Where " & CodeColName & "=" & LastCode
                Else
                    Cmd.CommandText = "Select " & NamecolName & ", " & altCodeColumn & " from " & TableName & " Where " & CodeColName & "=" & LastCode
                End If
                Reader = Cmd.ExecuteReader()

                If Reader.Read Then
                    ' A DBNull name leaves both parts as they were. For example, this gives "15 =
                    ' " with the highest code and an empty name.
                    If Not IsDBNull(Reader.Item(0)) Then
                        If altCodeColumn = Nothing Then
                            LastAltCode = Reader.Item(0)
                        Else
                            LastCode = Reader.Item(1)
                            LastAltCode = Reader.Item(0)
                        End If

                    End If

                End If
                Reader.Close()
                ReturnValue = LastCode & " = " & LastAltCode

            End If

            ' An empty string equals Nothing in this comparison, so no code found always yields "-
            ' = -".
            If ReturnValue = Nothing Then ReturnValue = "- = -"

            Return ReturnValue
        Catch ex As Exception
            Throw (New ApplicationException(ex.Message))
        Finally
            If Not Reader Is Nothing Then
                Reader.Close()
            End If
            If OwnsCon AndAlso Con IsNot Nothing Then Con.Close()
            If Cmd IsNot Nothing Then Cmd.Dispose()
        End Try
    End Function

End Class
