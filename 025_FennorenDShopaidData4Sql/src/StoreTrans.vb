' Binds store transaction rows to SQL Server and adds two shared statements that act on the
' StoreTrans table as a whole. The condition constructor loads a single row and rejects zero or
' multiple matches. DeleteAll removes every row or only the rows that match a predicate.
' UpdateinNewTrans carries each store's last TO and TI figures from the previous statistics month
' into that store's row for the given month. Both this file and Store.CreateStoreTrans pass the
' month as a date with no time part.
Imports System
Imports System.Data.SqlClient
Imports Fennoren.DShopaid.DataModel
Imports Fennoren.Win.ShopaidExceptions
Imports System.Data.Sql
Imports System.Data
Imports Fennoren
Imports System.Text

<Serializable()> _
Public Class StoreTrans
    Inherits GenericStoreTrans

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
            ' The override ignores its Reader argument, so Nothing here only fills the parameter.
            SetFieldValuesToFieldMembers(Nothing)
        Catch ex As StoreTransNotFoundException
            Throw ex
        Catch ex As StoreTransOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Dim objCmd As SqlClient.SqlCommand
        Dim CommandText As String
        Dim myreader As SqlClient.SqlDataReader
        Try
            If IsLockRequired Then
                CommandText = "SELECT * FROM " & Table & " WITH (UPDLOCK) WHERE " & Condition
            Else
                CommandText = "SELECT * FROM " & Table & " WHERE " & Condition
            End If
            objCmd = New SqlClient.SqlCommand(CommandText, Connection)
            objCmd.Transaction = Transaction
            myreader = objCmd.ExecuteReader
            If myreader.HasRows Then
                myreader.Read()
                MyBase.SetFieldValuesToFieldMembers(myreader)
                If myreader.Read() Then
                    myreader.Close()
                    objCmd.Dispose()
                    Throw New StoreTransOverflowException(Condition)
                Else
                    myreader.Close()
                    objCmd.Dispose()
                End If
            Else
                myreader.Close()
                objCmd.Dispose()
                Throw New StoreTransNotFoundException(Condition)
            End If
        Catch ex As StoreTransNotFoundException
            Throw ex
        Catch ex As StoreTransOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally
            If Not myreader Is Nothing AndAlso Not myreader.IsClosed Then
                myreader.Close()
            End If
            If Not objCmd Is Nothing Then objCmd.Dispose()
        End Try
    End Sub

#Region " New Methods "

    ''' <summary>
    ''' Unlike StockSalePO.DeleteAll, this always issues DELETE, even without criteria, and returns
    ''' nothing. The transaction is a required argument, but it may still be Nothing.
    ''' </summary>
    Public Shared Sub DeleteAll(ByVal Tempcon As IDbConnection, ByVal TempTrans As IDbTransaction, Optional ByVal Criteria As String = Nothing)
        Dim StrDelete As String
        Try
            StrDelete = "Delete From StoreTrans "
            ' Criteria is appended as written, so an empty string still adds the WHERE keyword
            ' with no predicate, and SQL Server rejects the statement.
            If Not Criteria Is Nothing Then StrDelete &= " where " & Criteria

            Dim objCmd As New SqlClient.SqlCommand
            With objCmd
                .Connection = Tempcon
                .Transaction = TempTrans
                .CommandText = StrDelete
                .CommandType = CommandType.Text
                .CommandTimeout = 0
            End With
            objCmd.ExecuteNonQuery()
            objCmd.Dispose()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Shared Sub UpdateinNewTrans(ByVal MonthOfStatistics As DateTime, ByVal TempCon As IDbConnection, Optional ByVal TempTrans As IDbTransaction = Nothing)
        Try
            Dim objCmd As New SqlClient.SqlCommand
            With objCmd
                .Connection = TempCon
                If Not TempTrans Is Nothing Then .Transaction = TempTrans
                .CommandType = CommandType.Text
                .CommandTimeout = 0
                ' This date-only value selects the target rows directly and, through DATEADD, the
                ' source month.
                .Parameters.AddWithValue("@MonthOfStatistics", MonthOfStatistics.Date)
            End With
            Dim strStmt As New StringBuilder
            strStmt.Append("Update StoreTrans" & vbCrLf)
            strStmt.Append(" set StoreTrans.LastUpdatedDate=A.LastUpdatedDate," & vbCrLf)
            strStmt.Append(" StoreTrans.LastReceivedDate=A.LastReceivedDate," & vbCrLf)
            strStmt.Append(" StoreTrans.LastTONumber=A.LastTONumber," & vbCrLf)
            ' LastTOGrossAmount, both VAT amounts, LastTINumber and LastTIGrossAmount become 0
            ' when the previous month holds NULL. The two dates and LastTONumber are copied as
            ' they are, NULLs included.
            strStmt.Append(" StoreTrans.LastTOGrossAmount=Isnull(A.LastTOGrossAmount,0)," & vbCrLf)
            strStmt.Append(" StoreTrans.LastTOVATAmount=isnull(A.LastTOVATAmount,0)," & vbCrLf)
            strStmt.Append(" StoreTrans.LastTINumber=isnull(A.LastTINumber,0)," & vbCrLf)
            strStmt.Append(" StoreTrans.LastTIGrossAmount=isnull(A.LastTIGrossAmount,0)," & vbCrLf)
            strStmt.Append(" StoreTrans.LastTIVATAmount = isnull(A.LastTIVATAmount, 0)" & vbCrLf)
            ' DATEADD(m,-1,...) keeps the day where it can and clamps it otherwise. A day-31 month
            ' value maps to the last day of a shorter previous month, so source rows match only if
            ' they were stored under exactly that day.
            strStmt.Append(" from (select * from StoreTrans where StoreTrans.MonthofStatistics=dateadd(m,-1,@MonthOfStatistics))A" & vbCrLf)
            ' The join on StoreCode updates only stores that have rows in both months, and a store
            ' with no previous-month row keeps its current values. If one store has several
            ' previous-month rows, which row is applied is not determined.
            strStmt.Append(" where A.StoreCode = StoreTrans.StoreCode" & vbCrLf)
            strStmt.Append(" and StoreTrans.MonthofStatistics=@MonthOfStatistics")

            objCmd.CommandText = strStmt.ToString
            objCmd.ExecuteNonQuery()
            objCmd.Dispose()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

#End Region

End Class
