Imports System.Data.SqlTypes
Imports Fennoren.Win.ShopAidExceptions
Imports System.Data.SqlClient
#Region "CustomerTrans"
<Serializable()> _
Partial Public Class CustomerTrans
    Inherits GenericCustomerTrans
#Region "New"
    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.new(Connection, Transaction)
        Me.ActionCommand = New SqlClient.SqlCommand
        Me.ConnectionType = DBConnectionType.MSSQL
    End Sub
    ''' <summary>
    ''' Reads the single row matching Condition as part of construction, so a new object is either
    ''' fully loaded or never returned. The base constructor stores Condition, Connection,
    ''' Transaction and the lock flag first, because SetFieldValuesToFieldMembers builds its query
    ''' from them. The NotFound and Overflow exceptions from that call reach the caller unchanged.
    ''' </summary>
    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.new(Condition, Connection, Transaction, IsLockRequired)
        Me.ActionCommand = New SqlClient.SqlCommand
        Me.ConnectionType = DBConnectionType.MSSQL
        Try
            ' Nothing is passed because the override opens its own reader and never uses the
            ' argument.
            Me.SetFieldValuesToFieldMembers(Nothing)
        Catch NFE As CustomerTransNotFoundException
            Throw NFE
        Catch OFE As CustomerTransOverflowException
            Throw OFE
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
#End Region
    ''' <summary>
    ''' Ignores the Reader argument and runs its own SELECT on Me.Table filtered by Me.Condition
    ''' inside Me.Transaction. The first row is handed to the base class, which maps its columns
    ''' onto the members. Zero matching rows raises NotFound and two or more raise Overflow, each
    ''' carrying the condition text.
    ''' </summary>
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        '---------------------------------------------------------------------------------
        '  Purpose: Retrieves a record of the persisted class from the database.
        '           Then stores the fields of the record into class variables.
        '---------------------------------------------------------------------------------
        Dim Command As SqlClient.SqlCommand
        Dim SqlStr As String
        Dim DbReader As SqlClient.SqlDataReader
        Try
            ' Assign the SqlStr depending on the lock flag
            If Me.IsLockRequired Then
                ' UPDLOCK takes update locks on the rows read, so another reader asking for the
                ' same lock waits. Within a transaction those locks are held until it ends.
                ' Without one they are released when the statement completes.
                SqlStr = "SELECT * FROM " & Me.Table & " WITH (UPDLOCK) " & "WHERE " & _
                    Me.Condition
            Else
                ' Condition is appended verbatim as SQL text, so it must be a complete predicate
                ' such as "CustomerCode=5 and MonthOfStatistics='03/01/24'".
                SqlStr = "SELECT * FROM " & Me.Table & _
                    " WHERE " & Me.Condition
            End If

            ' open the database connection and read the db record.
            Command = New SqlClient.SqlCommand(SqlStr, Me.Connection)
            ' Make this function work in Transaction Level....
            Command.Transaction = Me.Transaction
            ' The command was enlisted in Me.Transaction just above. SqlClient refuses to execute
            ' a command on a connection that has a pending local transaction unless it is enlisted
            ' in it.
            DbReader = Command.ExecuteReader()

            ' Check for no rows and then raise an exception
            If DbReader.HasRows Then
                ' HasRows being true guarantees that this first Read lands on a row.
                DbReader.Read()
                ' The reader is positioned on the first row, which the base class copies into the
                ' field members.
                MyBase.SetFieldValuesToFieldMembers(DbReader)

                ' Check for more than one record
                If DbReader.Read() Then
                    DbReader.Close()
                    Command.Dispose()
                    Throw New CustomerTransOverflowException(Me.Condition)
                End If
            Else
                DbReader.Close()
                Command.Dispose()
                Throw New CustomerTransNotFoundException(Me.Condition)
            End If

            ' Close the Reader and the connection only if owned by this function
            DbReader.Close()
            Command.Dispose()

        Catch rrEx As CustomerTransNotFoundException
            Throw rrEx
        Catch rrEx1 As CustomerTransOverflowException
            Throw rrEx1
        Catch Ex As Exception
            Throw Ex
        Finally
            ' This block also runs after the explicit closes above. The IsClosed test skips a
            ' second Close of the reader, while Dispose is called on the command again.
            If DbReader IsNot Nothing AndAlso DbReader.IsClosed = False Then
                DbReader.Close()
            End If
            Command.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Carries the previous month's closing figures into the opening figures of MonthofStatistics,
    ''' using a single UPDATE ... FROM joined on CustomerCode. Only customers with rows in both
    ''' months are changed. isnull turns missing amounts into 0. Dates are sent as MM/dd/yy text,
    ''' which SQL Server parses using the session's date format.
    ''' </summary>
    Public Shared Sub UpdateOpeningBalance(ByVal MonthofStatistics As Date, ByVal TempCon As IDbConnection, Optional ByVal TempTrans As IDbTransaction = Nothing)
        Dim MyComm As New SqlClient.SqlCommand
        Dim sqlStr As String
        Try
            sqlStr = "update CustomerTrans " & vbNewLine
            ' OpeningBalance and ClosingBalance both take last month's ClosingBalance, so the new
            ' month starts with no movement until later postings such as UpdateClosingBalance add
            ' to it.
            sqlStr &= " set CustomerTrans.OpeningBalance=isnull(A.ClosingBalance,0)," & vbNewLine
            sqlStr &= " CustomerTrans.NoofPendingCheques=isnull(A.NoofPendingCheques,0)," & vbNewLine
            sqlStr &= " CustomerTrans.PendingChequeValues=isnull(A.PendingChequeValues,0)," & vbNewLine
            sqlStr &= " CustomerTrans.NoofPendingBill =isnull(A.NoofPendingBill ,0)," & vbNewLine
            sqlStr &= " CustomerTrans.ClosingBalance=isnull(A.ClosingBalance,0)," & vbNewLine
            ' Year-to-date totals carry over only when the previous month is in the same calendar
            ' year. For January, dateadd(m,-1) gives December of the prior year, the years differ,
            ' and the total restarts at 0. For March both dates fall in the same year, so
            ' February's total carries over.
            sqlStr &= " CustomerTrans.YearPurcahase=(Case when year(dateadd(m,-1,'" & Format(MonthofStatistics, "MM/dd/yy") & "'))=year('" & Format(MonthofStatistics, "MM/dd/yy") & "') " & vbNewLine
            sqlStr &= " 					then isnull(A.YearPurcahase,0) else 0 end)," & vbNewLine
            ' Last-bill date and number are copied without isnull, so a NULL in the previous month
            ' stays NULL.
            sqlStr &= " CustomerTrans.LastBillDate=A.LastBillDate," & vbNewLine
            sqlStr &= " CustomerTrans.LastBillNumber=A.LastBillNumber," & vbNewLine
            sqlStr &= " CustomerTrans.LastBillAmount=isnull(A.LastBillAmount,0)," & vbNewLine
            sqlStr &= " CustomerTrans.NoofPendingDC=isnull(A.NoofPendingDC,0)," & vbNewLine
            sqlStr &= " CustomerTrans.PendingDCValue=isnull(A.PendingDCValue,0)," & vbNewLine
            sqlStr &= " CustomerTrans.NoOfunAdjustedReturn=isnull(A.NoOfunAdjustedReturn,0)," & vbNewLine
            sqlStr &= " CustomerTrans.UnAdjustedReturnValue=isnull(A.UnAdjustedReturnValue,0)," & vbNewLine
            sqlStr &= " CustomerTrans.NoOfPendingCreditDebitNote=isnull(A.NoOfPendingCreditDebitNote,0)," & vbNewLine
            sqlStr &= " CustomerTrans.PendingCreditDebitNoteValue=isnull(A.PendingCreditDebitNoteValue,0)," & vbNewLine
            ' Yearly sales value and VAT follow the same same-year rule as YearPurcahase.
            sqlStr &= " CustomerTrans.YearlySalesValue=(Case when year(dateadd(m,-1,'" & Format(MonthofStatistics, "MM/dd/yy") & "'))=year('" & Format(MonthofStatistics, "MM/dd/yy") & "') " & vbNewLine
            sqlStr &= " 					then isnull(A.YearlySalesValue,0) else 0 end)," & vbNewLine
            sqlStr &= " CustomerTrans.YearlySalesVAT=(Case when year(dateadd(m,-1,'" & Format(MonthofStatistics, "MM/dd/yy") & "'))=year('" & Format(MonthofStatistics, "MM/dd/yy") & "') " & vbNewLine
            sqlStr &= " 					then isnull(A.YearlySalesVAT,0) else 0 end)," & vbNewLine
            sqlStr &= " CustomerTrans.PendingAcknowledgementQty=isnull(A.PendingAcknowledgementQty,0)," & vbNewLine
            sqlStr &= " CustomerTrans.PendingAcknowledgementValue=isnull(A.PendingAcknowledgementValue,0)," & vbNewLine
            sqlStr &= " CustomerTrans.LastAckDate=A.LastAckDate," & vbNewLine
            sqlStr &= " CustomerTrans.LastAckNumber=A.LastAckNumber," & vbNewLine
            sqlStr &= " CustomerTrans.LastAckValue=isnull(A.LastAckValue,0)," & vbNewLine
            sqlStr &= " CustomerTrans.LastCusAdjDate=A.LastCusAdjDate," & vbNewLine
            sqlStr &= " CustomerTrans.LastCusAdjNumber=A.LastCusAdjNumber," & vbNewLine
            sqlStr &= " CustomerTrans.LastCusAdjValue = isnull(A.LastCusAdjValue, 0),"
            ' Both the opening points and the available points take last month's available points.
            sqlStr &= " CustomerTrans.OpeningPoints= isnull(A.PointAvaliable, 0),"
            sqlStr &= " CustomerTrans.PointAvaliable= isnull(A.PointAvaliable, 0)"
            ' Derived table A holds the previous month's rows. Months are stored as first-of-month
            ' dates, as UpdateClosingBalance builds them, so one month back from, say, 1 April
            ' gives exactly 1 March.
            sqlStr &= " From (select * from CustomerTrans  where CustomerTrans.MonthofStatistics=dateadd(m,-1,'" & Format(MonthofStatistics, "MM/dd/yy") & "'))A"
            sqlStr &= " where A.CustomerCode = CustomerTrans.Customercode"
            sqlStr &= " and CustomerTrans.MonthofStatistics='" & Format(MonthofStatistics, "MM/dd/yy") & "'"
            With MyComm
                .Connection = TempCon
                If TempTrans Is Nothing = False Then
                    .Transaction = TempTrans
                End If
                .CommandText = sqlStr
                .CommandType = CommandType.Text
                ' A timeout of 0 means no time limit, since the update can touch every customer
                ' row for the month.
                .CommandTimeout = 0
            End With
            MyComm.ExecuteNonQuery()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Returns True when at least one CustomerTrans row exists for MonthOfStatistics. Criteria,
    ''' when given, is appended as a raw extra AND predicate. The IF EXISTS batch returns one row
    ''' holding 1 or 0. status stays False if nothing is read.
    ''' </summary>
    Public Shared Function IsMonthTransExists(ByVal MonthOfStatistics As Date, ByVal Con As IDbConnection, Optional ByVal TempTrans As IDbTransaction = Nothing, Optional ByVal Criteria As String = Nothing) As Boolean
        Dim sqlstr As String
        Dim objcomm As SqlClient.SqlCommand
        Dim DbReader As SqlClient.SqlDataReader
        Dim status As Boolean
        Try
            sqlstr = "if exists(select top 1 CustomerCode "
            sqlstr = sqlstr & " from CustomerTrans"
            sqlstr = sqlstr & " where MonthOfStatistics='" & Format(MonthOfStatistics, "MM/dd/yy") & "'"
            If Criteria Is Nothing = False Then
                sqlstr = sqlstr & " and " & Criteria
            End If

            sqlstr = sqlstr & ")"
            sqlstr = sqlstr & " select 1 as status "
            sqlstr = sqlstr & " else "
            sqlstr = sqlstr & " select 0 as status"
            objcomm = New SqlCommand
            With objcomm
                .Connection = Con
                If Not TempTrans Is Nothing Then
                    .Transaction = TempTrans
                End If
                .CommandText = sqlstr
                .CommandType = CommandType.Text
                .CommandTimeout = 0
            End With
            DbReader = objcomm.ExecuteReader()
            If DbReader.Read = True Then
                If IsDBNull(DbReader(0)) = False Then
                    ' The integer 1 or 0 from the batch becomes True or False through VB's
                    ' implicit conversion.
                    status = DbReader(0)
                End If
            End If
            Return status
        Catch ex As Exception
            Throw ex
        Finally
            objcomm.Dispose()
            If DbReader IsNot Nothing Then DbReader.Close()
        End Try
    End Function
    ''' <summary>
    ''' Returns the latest MonthofStatistics, or the earliest when bStartDate is True, converted to
    ''' a string. An empty table makes MIN or MAX return NULL, which is reported as "".
    ''' </summary>
    Public Shared Function GetLastMonthTrans(ByVal con As IDbConnection, Optional ByVal Trans As IDbTransaction = Nothing, Optional ByVal bStartDate As Boolean = False) As String
        Dim ObjCommand As SqlClient.SqlCommand
        Dim sqlstr As String
        Dim LMT As String
        Try
            If bStartDate = True Then
                sqlstr = "select min(MonthofStatistics) from CustomerTrans"
            Else
                sqlstr = "select max(MonthofStatistics) from CustomerTrans"
            End If
            ObjCommand = New SqlClient.SqlCommand
            ObjCommand.Connection = con
            ObjCommand.CommandType = CommandType.Text
            ObjCommand.CommandTimeout = 0
            ObjCommand.CommandText = sqlstr
            If Not Trans Is Nothing Then
                ObjCommand.Transaction = Trans
            End If

            Dim Result As Object = ObjCommand.ExecuteScalar
            ' The date result is turned into text by implicit conversion, which uses the current
            ' culture's date format.
            If IsDBNull(Result) Then LMT = "" Else LMT = Result
            Return LMT
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Adds a bill's value to each monthly row for the customer, from the bill's month up to
    ''' MonthOfStatistics, saving each month with Update inside Trans. It then clears the last-bill
    ''' marker in the bill's month when that marker still points at this bill. If MonthOfStatistics
    ''' is earlier than the bill's month, the loop does nothing.
    ''' </summary>
    Public Shared Sub UpdateClosingBalance(ByVal CustomerCode As Integer, ByVal BillNumber As String, ByVal BillDate As Date, ByVal MonthOfStatistics As Date, ByVal Value As Double, ByVal Pendings As Integer, ByVal TransCon As IDbConnection, ByVal Trans As IDbTransaction)
        Dim ObjCommand As System.Data.IDbCommand
        Dim condition As String
        Dim BillCustTran As CustomerTrans
        Dim BDt As Date
        Dim sqlstr As String
        Try
            ' Format pins the day to 01, and the resulting string is converted back to a Date
            ' using the current culture's date order.
            BDt = Format(BillDate, "01/MM/yy")
            ' Trace: a bill dated 15 March with MonthOfStatistics 1 May visits March, April and
            ' May. March gets only ClosingBalance += Value. April gets both OpeningBalance and
            ' ClosingBalance += Value. May gets only OpeningBalance += Value. Every visited month
            ' also gets NoofPendingBill += Pendings.
            Do While BDt <= MonthOfStatistics
                condition = "CustomerCode=" & CustomerCode & " and MonthOfStatistics='" & Format(BDt, "MM/dd/yy") & "'"
                ' A missing month row throws NotFound here, which stops the remaining months.
                ' Months already updated stay within Trans, and the caller decides whether to
                ' commit them.
                BillCustTran = New CustomerTrans(condition, TransCon, Trans)
                If Not (BDt = Format(BillDate, "01/MM/yy")) Then
                    BillCustTran.OpeningBalance += Value
                End If
                If Not BDt = MonthOfStatistics Then
                    BillCustTran.ClosingBalance += Value
                End If
                BillCustTran.NoofPendingBill += Pendings
                BillCustTran.Update()
                BDt = DateAdd(DateInterval.Month, 1, BDt)
            Loop
            ' Clears last-bill fields only in the bill's own month, and only where both the stored
            ' date and the stored number equal this bill's.
            sqlstr = "Update CustomerTrans set LastBillDate=null,LastBillNumber=null"
            sqlstr &= " where CustomerCode=" & CustomerCode & " and MonthOfStatistics='" & Format(BillDate, "MM/01/yy") & "'"
            sqlstr &= " and LastBillDate='" & Format(BillDate, "MM/dd/yy") & "' and LastBillNumber=@LastBillNumber"
            ObjCommand = New SqlClient.SqlCommand
            With ObjCommand
                .Connection = TransCon
                .Transaction = Trans
                .CommandType = CommandType.Text
                .CommandTimeout = 0
                .CommandText = sqlstr
                ' BillNumber is sent as a parameter. Nothing becomes an empty string, which
                ' matches only rows whose LastBillNumber is ''.
                .Parameters.Add(New SqlClient.SqlParameter("@LastBillNumber", If(BillNumber, String.Empty)))
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
End Class
#End Region
#Region "Customerreminder"
<Serializable()> _
Partial Public Class Customerreminder
    Inherits GenericCustomerreminder
#Region "New"
    ''' <summary>
    ''' Creates an empty reminder object bound to the connection and optional transaction. Nothing
    ''' is read from the database.
    ''' </summary>
    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.new(Connection, Transaction)
        Me.ActionCommand = New SqlClient.SqlCommand
        Me.ConnectionType = DBConnectionType.MSSQL
    End Sub
    ''' <summary>
    ''' Loads the single Customerreminder row matching Condition during construction. NotFound and
    ''' Overflow exceptions reach the caller unchanged.
    ''' </summary>
    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.new(Condition, Connection, Transaction, IsLockRequired)
        Me.ActionCommand = New SqlClient.SqlCommand
        Me.ConnectionType = DBConnectionType.MSSQL
        Try
            Me.SetFieldValuesToFieldMembers(Nothing)
        Catch NFE As CustomerreminderNotFoundException
            Throw NFE
        Catch OFE As CustomerreminderOverflowException
            Throw OFE
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
#End Region
    ''' <summary>
    ''' Performs the same single-row read as CustomerTrans, calling the base mapping for the first
    ''' row. The SELECT carries no lock hint whatever lock flag was given to the constructor.
    ''' </summary>
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        '---------------------------------------------------------------------------------
        '  Purpose: Retrieves a record of the persisted class from the database.
        '           Then stores the fields of the record into class variables.
        '---------------------------------------------------------------------------------
        Dim Command As SqlClient.SqlCommand
        Dim SqlStr As String
        Dim DbReader As SqlClient.SqlDataReader

        Try
            ' open the database connection and read the db record.
            SqlStr = "SELECT * FROM " & Me.Table & _
                " WHERE " & Me.Condition
            Command = New SqlClient.SqlCommand(SqlStr, Me.Connection)
            ' Make this function work in Transaction Level....
            Command.Transaction = Me.Transaction
            DbReader = Command.ExecuteReader()

            ' Check for no rows and then raise an exception
            If DbReader.HasRows Then
                DbReader.Read()
                MyBase.SetFieldValuesToFieldMembers(DbReader)

                ' Check for more than one record
                If DbReader.Read() Then
                    DbReader.Close()
                    Command.Dispose()
                    Throw New CustomerreminderOverflowException(Me.Condition)
                End If
            Else
                DbReader.Close()
                Command.Dispose()
                Throw New CustomerreminderNotFoundException(Me.Condition)
            End If

            ' Close the Reader and the connection only if owned by this function
            DbReader.Close()
            Command.Dispose()

        Catch rrEx As CustomerreminderNotFoundException
            Throw rrEx
        Catch rrEx1 As CustomerreminderOverflowException
            Throw rrEx1
        Catch Ex As Exception
            Throw Ex
        Finally
            ' This block also runs after the closes in the Try body. The IsClosed test avoids
            ' closing the reader twice.
            If DbReader IsNot Nothing AndAlso DbReader.IsClosed = False Then
                DbReader.Close()
            End If
            Command.Dispose()
        End Try
    End Sub
End Class
#End Region
