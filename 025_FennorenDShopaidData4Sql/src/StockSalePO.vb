' Maps stock sale PO rows in SQL Server onto GenericStockSalePO and adds a shared bulk removal.
' Building an instance with a condition runs a one-row lookup that throws not-found or overflow
' exceptions for zero or several matches. DeleteAll needs no instance and works directly on the
' StocksalePO table. It either empties the table or removes the rows that match a predicate
' supplied by the caller.
Imports System
Imports System.Data.SqlClient
Imports Fennoren.DShopaid.DataModel
Imports Fennoren.Win.ShopaidExceptions
Imports System.Data.Sql
Imports System.Data
Imports Fennoren
<Serializable()> _
Public Class StockSalePO
    Inherits GenericStockSalePO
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
            ' Loading happens inside the constructor, so a failure here means no object reaches
            ' the caller.
            SetFieldValuesToFieldMembers(Nothing)
        Catch ex As StockSalePONotFoundException
            Throw ex
        Catch ex As StockSalePOOverflowException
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
                ' The base class reads the columns from the current row, so Read must have
                ' returned True before this call.
                MyBase.SetFieldValuesToFieldMembers(myreader)
                If myreader.Read() Then
                    myreader.Close()
                    objCmd.Dispose()
                    Throw New StockSalePOOverflowException(Condition)
                Else
                    myreader.Close()
                    objCmd.Dispose()
                End If
            Else
                myreader.Close()
                objCmd.Dispose()
                Throw New StockSalePONotFoundException(Condition)
            End If
        Catch ex As StockSalePONotFoundException
            Throw ex
        Catch ex As StockSalePOOverflowException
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

    ''' <summary>
    ''' Returns the count reported by ExecuteNonQuery. The DELETE branch reports the number of rows
    ''' removed; TRUNCATE reports -1, because SQL Server does not count its rows as affected.
    ''' </summary>
    Public Shared Function DeleteAll(ByVal TempCon As IDbConnection, Optional ByVal TempTrans As IDbTransaction = Nothing, Optional ByVal Criteria As String = Nothing) As Integer
        Dim objCmd As SqlClient.SqlCommand
        Try
            objCmd = New SqlClient.SqlCommand
            With objCmd
                .Connection = TempCon
                .Transaction = TempTrans
                ' A timeout of 0 removes the client-side time limit, so a long-running delete or
                ' truncate is not cut off.
                .CommandTimeout = 0
                .CommandType = CommandType.Text

                ' Only Nothing selects TRUNCATE. Any other string, including an empty one, is
                ' placed after WHERE as a SQL predicate; for example, Criteria "Col = 1" gives
                ' delete from StocksalePO where Col = 1.
                If Criteria Is Nothing Then
                    .CommandText = "Truncate Table StocksalePO"
                Else
                    .CommandText = "delete from StocksalePO where " & Criteria
                End If
            End With
            Return objCmd.ExecuteNonQuery()
        Catch ex As Exception
            Throw ex
        Finally
            If Not objCmd Is Nothing Then objCmd.Dispose()
        End Try
    End Function
End Class
