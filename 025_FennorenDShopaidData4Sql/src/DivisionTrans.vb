Imports System
Imports System.Data
Imports System.Data.SqlTypes
Imports System.text
Imports System.Data.SqlClient
Imports System.Globalization

''' <summary>
''' Marked Serializable and inheriting GenericDivisionTrans, the class adds SQL Server specifics:
''' its constructors set ActionCommand to a SqlCommand and mark the connection type as MSSQL.
''' </summary>
<Serializable()> _
Public Class DivisionTrans
    Inherits GenericDivisionTrans


    ''' <summary>
    ''' Creates an empty instance on the given connection and optional transaction and runs no
    ''' query, unlike the Condition overload.
    ''' </summary>
    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ActionCommand = New SqlCommand
        ConnectionType = DBConnectionType.MSSQL
    End Sub
    ''' <summary>
    ''' Loads the one row matching Condition as soon as the object is built, so a constructed object
    ''' holds that row. Nothing is passed because the override opens its own reader. No match raises
    ''' DivisionTransNotFoundException, and several matches raise DivisionTransOverflowException;
    ''' both reach the caller.
    ''' </summary>
    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = nothing, Optional ByVal IsLockRequired as Boolean = False)
        MyBase.New(Condition, Connection , Transaction ,IsLockRequired)
        ActionCommand = New SqlCommand
        ConnectionType = DBConnectionType.MSSQL
        Try
            SetFieldValuesToFieldMembers(Nothing)
        Catch Nfe as DivisionTransNotFoundException
            Throw Nfe
        Catch Ofe as DivisionTransOverflowException
            Throw ofe
        Catch ex as exception
            Throw ex
        End try
    End Sub
#Region "Implemented abstract methods"
    ''' <summary>
    ''' Ignores the Reader argument and runs its own SELECT on Table, with Condition inserted
    ''' verbatim as the WHERE clause, so Condition must be valid T-SQL. Exactly one row must match.
    ''' Zero rows throws the not-found exception. A second row throws the overflow exception after
    ''' the base class has already copied the first row into the fields.
    ''' </summary>
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        Dim Command As SqlCommand
        Dim Reader1 As SqlDataReader
        Dim Sql As String
        Try
            ' UPDLOCK takes update locks on the matched rows, and other UPDLOCK readers wait on
            ' them until the surrounding transaction ends. Without a transaction the lock lasts
            ' only for the statement.
            If IsLockRequired then
               Sql = "SELECT * FROM " & Table & " WITH (UPDLOCK) WHERE " & Condition
            Else
                Sql = "SELECT * FROM " & Table & " WHERE " & Condition
            End if
            Command = new SqlCommand(Sql,CType(Connection,SqlConnection))
            ' Transaction may be Nothing, and then the command runs outside any transaction.
            Command.Transaction =  CType(Transaction,SqlTransaction)
            Reader1 = Command.ExecuteReader()
            If Reader1.HasRows Then
                Reader1.Read()
                MyBase.SetFieldValuesToFieldMembers(Reader1)
                ' A second successful Read means Condition matched more than one row.
                If Reader1.Read() Then
                    Reader1.Close()
                    Command.Dispose
                    Throw(New DivisionTransOverflowException(Condition))
                Else
                    Reader1.Close()
                    Command.dispose
                End If
            Else
                Reader1.Close()
                Command.Dispose
                Throw(new DivisionTransNotFoundException(Condition))
            End If
        Catch Nfe as DivisionTransNotFoundException
            Throw Nfe
        Catch Ofe as DivisionTransOverflowException
            Throw ofe
        Catch ex as exception
            Throw ex
        Finally
            ' The branches above normally close the reader already. This covers an exception
            ' thrown by the base class while the reader is still open.
            If Reader1 IsNot Nothing AndAlso Not Reader1.IsClosed Then
                Reader1.Close()
            End if
            Command.Dispose()
        End Try
    End Sub
#End Region
#Region "Shared Methods"
    ''' <summary>
    ''' Criteria is appended verbatim after WHERE, and leaving it Nothing deletes every row of
    ''' DivisionTrans. A CommandTimeout of 0 lets the statement run without a time limit.
    ''' </summary>
    Public Shared Sub DeleteAll(ByVal Tempcon As IDbConnection,ByVal TempTrans As IDbTransaction,optional ByVal Criteria as String = Nothing)
        Dim DeleteCommand As SqlCommand
        Try
            DeleteCommand = New SqlCommand
            With DeleteCommand
                .Connection  = CType (Tempcon,SqlConnection)
                .Transaction = CType(TempTrans,sqlTransaction)
                .CommandType =CommandType.Text
                If Criteria IsNot Nothing Then
                    .CommandText = "Delete From DivisionTrans where " + Criteria
                Else
                    .CommandText = "Delete From DivisionTrans"
                End If
                .CommandTimeout = 0
            End With
            DeleteCommand.ExecuteNonQuery()
            DeleteCommand.Dispose()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Carries the prior month's running totals into the previous-month columns of the rows for
    ''' MonthOfStatistics. Each division's prior-month row is joined on DivisionCode, and each new
    ''' value is that row's today figure plus its previous-day figure, with nulls counted as 0. For
    ''' example, a prior row with Salevaluetoday 100 and Salevaluepreviousday 400 sets
    ''' Salevaluepreviousmonth to 500. Divisions with no prior-month row keep their values.
    ''' </summary>
    Public Shared Sub UpdateinNewTrans(ByVal MonthOfStatistics As DateTime, ByVal TempCon As IDbConnection, Optional ByVal TempTrans As IDbTransaction = Nothing)
        Dim updatecommand As SqlCommand
        Dim sb As stringbuilder
        Try
            updatecommand = New sqlcommand
            With updatecommand
                .Connection = CType(TempCon, sqlconnection)
                If TempTrans IsNot Nothing Then
                    .Transaction = CType(TempTrans, sqltransaction)
                End If
                .CommandType = CommandType.Text
                .CommandTimeout = 0
            End With
            sb = New stringbuilder
            sb.Append("Update DivisionTrans " & vbCrLf)
            sb.Append(" set DivisionTrans.Salevaluepreviousmonth=isnull(A.Salevaluetoday,0)+isnull(A.Salevaluepreviousday,0)," & vbCrLf)
            sb.Append(" DivisionTrans.SalesTaxcollecteduptopreviousmonth=isnull(A.SalesTaxcollectedtoday,0)+isnull(A.SalesTaxcollecteduptopreviousday,0)," & vbCrLf)
            sb.Append(" DivisionTrans.Purchasevaluepreviousmonth=isnull(A.Purchasevaluetoday,0)+isnull(A.Purchasevaluepreviousday,0)," & vbCrLf)
            sb.Append(" DivisionTrans.PurchaseTaxcollecteduptopreviousmonth = isnull(A.PurchaseTaxcollectedtoday, 0) + isnull(A.PurchaseTaxcollecteduptopreviousday, 0)" & vbCrLf)
            ' SQL finds the prior month with dateadd(m,-1,...) on the yyyyMMdd literal, a format
            ' SQL Server reads the same under any language setting. Rows match only when
            ' MonthofStatistics equals the computed date exactly, so both months must be stored
            ' with the same day convention.
            sb.Append(" from (Select * from DivisionTrans where DivisionTrans.MonthofStatistics=dateadd(m,-1,'" + MonthOfStatistics.ToString("yyyyMMdd", CultureInfo.InvariantCulture) + "'))A" & vbCrLf)
            sb.Append("  Where A.DivisionCode = DivisionTrans.DivisionCode" & vbCrLf)
            sb.Append(" and DivisionTrans.MonthofStatistics='" + MonthOfStatistics.ToString("yyyyMMdd", CultureInfo.InvariantCulture) + "'")
            updatecommand.CommandText = sb.ToString()
            updatecommand.ExecuteNonQuery()
            updatecommand.Dispose()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Returns True when at least one row has MonthOfStatistics equal to the given date, with its
    ''' time part dropped by the yyyyMMdd format. If Criteria is given, it is appended verbatim
    ''' after AND and must also hold. The IF EXISTS batch yields one row holding 1 or 0. IsExists
    ''' stays False if no row or a null comes back.
    ''' </summary>
    Public Shared Function IsMonthTransExists(ByVal MonthOfStatistics As DateTime, ByVal Con As IDbConnection, Optional ByVal TempTrans As IDbTransaction = Nothing, Optional ByVal Criteria As String = Nothing) As Boolean
        Dim Command As SqlCommand
        Dim rdr As SqlDataReader
        Dim IsExists As Boolean
        Try
            Dim sql As String = "if exists(select top 1 DivisionCode "
            sql &= " from DivisionTrans"
            sql += " where MonthOfStatistics='" + MonthOfStatistics.ToString("yyyyMMdd", CultureInfo.InvariantCulture) + "'"
            If Criteria IsNot Nothing Then
                sql += " and " & Criteria
            End If
            sql &= " )"
            sql &= " select 1 as status "
            sql &= " else "
            sql &= " select 0 as status"
            Command = New SqlCommand
            With Command
                .Connection = CType(Con, SqlConnection)
                If Not TempTrans Is Nothing Then
                    .Transaction = CType(TempTrans, SqlTransaction)
                End If
                .CommandText = sql
                .CommandType = CommandType.Text
                .CommandTimeout = 0
            End With
            rdr = Command.ExecuteReader
            If rdr.Read Then
                If Not IsDBNull(rdr(0)) Then
                    IsExists = CBool(rdr(0))
                End If
            End If
            Return IsExists
        Catch ex As Exception
            Throw ex
        Finally
            Command.Dispose()
            If rdr IsNot Nothing Then rdr.Close()
        End Try
    End Function
    ''' <summary>
    ''' Returns the latest MonthofStatistics, or the earliest when bStartDate is True, converted
    ''' with CStr. Criteria is appended verbatim as the WHERE clause. When no row qualifies, MIN or
    ''' MAX returns NULL and the result is an empty string, so callers should test for that before
    ''' parsing.
    ''' </summary>
    Public Shared Function GetLastMonthTrans(ByVal con As IDbConnection, Optional ByVal Trans As IDbTransaction = Nothing, _
                                     Optional ByVal bStartDate As Boolean = False, Optional ByVal Criteria As String = Nothing) As String
        Dim Command As SqlCommand
        Dim BaseMonth As String
        Try
            Dim sql As String
            If bStartDate Then
                sql = "select min(MonthofStatistics) from DivisionTrans"
            Else
                sql = "select max(MonthofStatistics) from DivisionTrans"
            End If
            If Criteria IsNot Nothing Then
                sql &= " where " & Criteria
            End If
            Command = New SqlCommand
            Command.Connection = CType(con, SqlConnection)
            Command.CommandType = CommandType.Text
            Command.CommandTimeout = 0
            Command.CommandText = sql
            If Trans IsNot Nothing Then
                Command.Transaction = CType(Trans, SqlTransaction)
            End If
            Dim Result As Object = Command.ExecuteScalar()
            If IsDBNull(Result) Then BaseMonth = "" Else BaseMonth = CStr(Result)
            GetLastMonthTrans = BaseMonth
        Catch ex As Exception
            Throw ex
        End Try

    End Function
#End Region
End Class
