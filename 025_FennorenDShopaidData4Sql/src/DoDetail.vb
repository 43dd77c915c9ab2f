Imports System
Imports System.Data
Imports System.Data.SqlTypes

Imports System.Data.SqlClient

''' <summary>
''' Marked Serializable and inheriting GenericDODetail, the class adds SQL Server specifics: its
''' constructors set ActionCommand to a SqlCommand and mark the connection type as MSSQL.
''' </summary>
<Serializable()> _
Public Class DoDetail
    Inherits GenericDODetail

    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ActionCommand = New SqlCommand
        ConnectionType = DBConnectionType.MSSQL
    End Sub
    ''' <summary>
    ''' Loads the single matching row at construction. DoDetailNotFoundException or
    ''' DoDetailOverflowException reaches the caller when zero or several rows match.
    ''' </summary>
    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ActionCommand = New SqlCommand
        ConnectionType = DBConnectionType.MSSQL
        Try
            SetFieldValuesToFieldMembers(Nothing)
        Catch Nfe As DoDetailNotFoundException
            Throw Nfe
        Catch Ofe As DoDetailOverflowException
            Throw Ofe
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
#Region "Implemented abstract methods"
    ''' <summary>
    ''' Selects from Table with Condition inserted verbatim, ignores Reader, and requires exactly
    ''' one row. There is no Finally block here, so each exit path closes the reader and disposes
    ''' the command itself before throwing.
    ''' </summary>
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        Try
            Dim Sql As String = "SELECT * FROM " & Table & " WHERE " & Condition
            Dim Command As New SqlCommand(Sql, CType(Connection, SqlConnection))
            Command.Transaction = CType(Transaction, SqlTransaction)
            Dim Reader1 As SqlDataReader = Command.ExecuteReader()
            If Reader1.HasRows Then
                Reader1.Read()
                ' If the base class fails while copying the row, the reader is closed and the
                ' command disposed before the original exception is rethrown with its stack
                ' intact.
                Try
                    MyBase.SetFieldValuesToFieldMembers(Reader1)
                Catch
                    Reader1.Close()
                    Command.Dispose()
                    Throw
                End Try
                If Reader1.Read() Then
                    Reader1.Close()
                    Command.Dispose()
                    Throw (New DoDetailOverflowException(Condition))
                Else
                    Reader1.Close()
                    Command.Dispose()
                End If
            Else
                Reader1.Close()
                Command.Dispose()
                Throw (New DoDetailNotFoundException(Condition))
            End If
        Catch Nfe As DoDetailNotFoundException
            Throw Nfe
        Catch Ofe As DoDetailOverflowException
            Throw Ofe
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
#End Region

#Region "Shared Method"
    ''' <summary>
    ''' Sums Doqty over the detail rows of one group and product. isnull turns the NULL that SUM
    ''' gives on no rows into 0, so an unknown group or product returns 0 instead of failing. A
    ''' Nothing product code is sent as an empty string and matches only rows whose product code is
    ''' empty. The Integer total comes back boxed as Object.
    ''' </summary>
    Public Shared Function GetTotalDoQty(ByVal Dogroupid As Integer, ByVal Productcode As String, ByVal Tempcon As IDbConnection, ByVal TempTrans As IDbTransaction) As Object
        Dim Command As SqlCommand
        Dim Totalqty As Integer
        Dim DsAdapter As SqlDataAdapter
        Dim ds As DataSet
        Try
            Command = New SqlCommand
            With Command
                .Connection = CType(Tempcon, SqlConnection)
                If TempTrans IsNot Nothing Then
                    .Transaction = CType(TempTrans, SqlTransaction)
                End If
                ' The group id is an Integer concatenated as a number, while the product code goes
                ' through the @Productcode parameter.
                .CommandText = "select isnull(sum(Doqty),0) as DoQty from Dodetail where dogroupid=" + CStr(Dogroupid) + " and productcode=@Productcode"
                .Parameters.AddWithValue("@Productcode", If(Productcode, String.Empty))
                .CommandType = CommandType.Text
                .CommandTimeout = 0
                DsAdapter = New SqlDataAdapter
                DsAdapter.SelectCommand = Command
                ds = New DataSet
                DsAdapter.Fill(ds)
                ' The query returns exactly one row, so the first cell of the first table holds
                ' the total.
                Totalqty = CInt(ds.Tables(0).Rows(0)(0))

            End With

        Catch ex As Exception
            Throw ex
        Finally
            Command.Dispose()
        End Try
        Return Totalqty
    End Function
    ''' <summary>
    ''' Returns the highest ID among detail rows for the group and product, or 0 when none exist.
    ''' The value is held in Totalqty and returned boxed as Object, and the product code is handled
    ''' as in GetTotalDoQty.
    ''' </summary>
    Public Shared Function GetLastDoId(ByVal Dogroupid As Integer, ByVal Productcode As String, ByVal Tempcon As IDbConnection, ByVal TempTrans As IDbTransaction) As Object
        Dim Command As SqlCommand
        Dim Totalqty As Integer
        Dim DsAdapter As SqlDataAdapter
        Dim ds As DataSet
        Try
            Command = New SqlCommand
            With Command
                .Connection = CType(Tempcon, SqlConnection)
                If TempTrans IsNot Nothing Then
                    .Transaction = CType(TempTrans, SqlTransaction)
                End If
                .CommandText = "select isnull(MAx(ID),0) as Id from Dodetail where dogroupid=" + CStr(Dogroupid) + " and productcode=@Productcode"
                .Parameters.AddWithValue("@Productcode", If(Productcode, String.Empty))
                .CommandType = CommandType.Text
                .CommandTimeout = 0
                DsAdapter = New SqlDataAdapter
                DsAdapter.SelectCommand = Command
                ds = New DataSet
                DsAdapter.Fill(ds)
                Totalqty = CInt(ds.Tables(0).Rows(0)(0))

            End With

        Catch ex As Exception
            Throw ex
        Finally
            Command.Dispose()
        End Try
        Return Totalqty
    End Function
#End Region
End Class
