Option Explicit On

Imports System.Data
Imports Fennoren
Imports System.Data.SqlClient


Namespace Data4Sql

''' <summary>
''' Loads one product sale row from SQL Server into the inherited field members and offers shared
''' helpers that run raw SQL against the ProductSaleInformation table. The condition constructor
''' selects with "SELECT * FROM" the Table and the given WHERE text, raising
''' ProductSaleInformationNotFoundException on zero rows and ProductSaleInformationOverflowException
''' on more than one. When asked, a not-found lookup is retried once against the same table name
''' prefixed with "h_". The shared methods take the caller's connection and transaction and build
''' their statements by concatenating the given SQL fragments. Option Strict is not on in this file,
''' so the IDbConnection and IDbTransaction arguments are converted to their SQL Server types only
''' at run time.
''' </summary>
<Serializable()> _
Public Class ProductSaleInformation
    Inherits GenericProductSaleInformation


    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Me.ActionCommand = New SqlClient.SqlCommand
        Me.ConnectionType = DBConnectionType.Sql
    End Sub

    ''' <summary>
    ''' SearchHistory enables the history fallback below; IsLockRequired is only passed on to the
    ''' base constructor.
    ''' </summary>
    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False, Optional ByVal SearchHistory As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.ActionCommand = New SqlClient.SqlCommand
        Me.ConnectionType = DBConnectionType.Sql
        Try
            ' First attempt, against the table name the base class supplied.
            Me.SetFieldValuesToFieldMembers(Nothing)
        Catch ex As ProductSaleInformationNotFoundException
            Try
                If SearchHistory = True Then
                    ' For example, a Table of "ProductSaleInformation" becomes
                    ' "h_ProductSaleInformation". The change is kept on the object, so later uses
                    ' of Table point at the prefixed table.
                    Me.Table = "h_" & Me.Table
                    Me.SetFieldValuesToFieldMembers(Nothing)
                Else
                    ' Without SearchHistory the original not-found exception reaches the caller
                    ' unchanged.
                    Throw ex
                End If
            Catch ex1 As ProductSaleInformationNotFoundException
                ' A miss in the history table surfaces as its own not-found exception; an overflow
                ' from the retry is not caught by the sibling handlers and goes straight to the
                ' caller.
                Throw ex1
            End Try
        Catch ex As ProductSaleInformationOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Dim ExecuteCommand As SqlCommand = Nothing
        Dim CommandString As String
        Dim DataReader As SqlDataReader = Nothing

        Try

            CommandString = "SELECT * FROM " & Table & " WHERE " & Condition

            ExecuteCommand = New SqlCommand(CommandString, CType(Connection, SqlConnection))
            ExecuteCommand.Transaction = CType(Transaction, SqlTransaction)
            DataReader = ExecuteCommand.ExecuteReader()

            If (DataReader.HasRows) Then
                DataReader.Read()
                MyBase.SetFieldValuesToFieldMembers(DataReader)
                ' A second row means the condition is ambiguous; the first row's values are
                ' already mapped when the overflow is raised.
                If (DataReader.Read()) Then
                    DataReader.Close()
                    ExecuteCommand.Dispose()
                    Throw New ProductSaleInformationOverflowException(Me.Condition)
                Else
                    DataReader.Close()
                    ExecuteCommand.Dispose()
                End If
            Else
                DataReader.Close()
                ExecuteCommand.Dispose()
                Throw New ProductSaleInformationNotFoundException(Me.Condition)
            End If

        Catch Exc As ProductSaleInformationNotFoundException
            Throw Exc
        Catch Exc As ProductSaleInformationOverflowException
            Throw Exc
        Catch Exc As Exception
            Throw Exc
        Finally
            ' Releases the reader and command on every exit path, including failures in
            ' ExecuteReader or in the base mapping.
            If Not DataReader Is Nothing Then DataReader.Close()
            If Not ExecuteCommand Is Nothing Then ExecuteCommand.Dispose()
        End Try
    End Sub


    ''' <summary>
    ''' Shadows hides any base member of the same name, so calls through the base type do not reach
    ''' this method. The table name is fixed here rather than taken from Table, and Criteria becomes
    ''' the whole WHERE clause.
    ''' </summary>
    Public Shared Shadows Sub DeleteAll(ByVal Tempcon As IDbConnection, ByVal TempTrans As IDbTransaction, ByVal Criteria As String)
        Dim cmd As SqlCommand
        Try
            cmd = New SqlCommand()
            With cmd
                .Connection = Tempcon
                .Transaction = TempTrans
                .CommandText = "Delete From ProductSaleInformation where " & Criteria
                ' A CommandTimeout of 0 lets the statement run without a time limit.
                .CommandTimeout = 0
                .CommandType = CommandType.Text
                .CommandTimeout = 0
            End With
            cmd.ExecuteNonQuery()
            cmd.Dispose()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' UpdateString is the SET list and Criteria the WHERE predicate; for example "Status = 0" and
    ''' "Id = 7" give "Update ProductSaleInformation set Status = 0 where Id = 7".
    ''' </summary>
    Public Shared Sub CancelProcessedDC(ByVal Tempcon As IDbConnection, ByVal TempTrans As IDbTransaction, ByVal UpdateString As String, ByVal Criteria As String)
        Dim cmd As SqlCommand
        Try
            cmd = New SqlCommand()
            With cmd
                .Connection = Tempcon
                .Transaction = TempTrans
                .CommandText = "Update ProductSaleInformation set " & UpdateString & " where " & Criteria
                .CommandType = CommandType.Text
                .CommandTimeout = 0
            End With
            cmd.ExecuteNonQuery()
            cmd.Dispose()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Declared without a return type, so it returns Object holding a Hashtable with keys "BNumber"
    ''' and "TransDate" from the row with the highest id in the given series. When the series has no
    ''' rows, the subquery yields NULL, nothing matches, and an empty Hashtable is returned.
    ''' </summary>
    Public Shared Function GetLastBnoNTransdate(ByVal SeriestransNo As Long, ByVal Tempcon As IDbConnection, ByVal TempTrans As IDbTransaction)
        Dim cmd As SqlCommand
        Dim dsDAdapter As SqlDataAdapter
        Dim dsDataSet As DataSet
        Dim RStable As Hashtable
        Try
            cmd = New SqlCommand
            With cmd
                .Connection = Tempcon
                ' The transaction is attached only when one is given, so a call may run outside
                ' any transaction.
                If Not TempTrans Is Nothing Then
                    .Transaction = TempTrans
                End If
                .CommandText = "select Bnumber,transactiondate from productsaleinformation where id = (select max(id) from productsaleinformation where seriestransid = " & CStr(SeriestransNo) & ")" & _
                               "group by bnumber,transactiondate"
                .CommandType = CommandType.Text
                .CommandTimeout = 0
            End With
            dsDAdapter = New SqlDataAdapter()
            dsDAdapter.SelectCommand = cmd
            dsDataSet = New DataSet()
            dsDAdapter.Fill(dsDataSet)
            RStable = New Hashtable
            ' Only the first result row is read; the GROUP BY collapses duplicate Bnumber and
            ' transactiondate pairs for that id. Column values may be DBNull.
            If dsDataSet.Tables(0).Rows.Count > 0 Then
                RStable.Add("BNumber", dsDataSet.Tables(0).Rows(0)(0))
                RStable.Add("TransDate", dsDataSet.Tables(0).Rows(0)(1))
            End If
        Catch ex As Exception
            Throw ex
        Finally
            cmd.Dispose()
        End Try
        Return RStable
    End Function

End Class
End Namespace
