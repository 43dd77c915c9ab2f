Imports System.Data.SqlTypes
Imports Fennoren.Win.ShopAidExceptions
Imports System.Data.SqlClient
#Region "DailyStatistics"
<Serializable()> _
Partial Public Class DailyStatistics
    Inherits GenericDailyStatistics
#Region "New"
    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.new(Connection, Transaction)
        Me.ActionCommand = New SqlClient.SqlCommand
        Me.ConnectionType = DBConnectionType.MSSQL
    End Sub
    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.new(Condition, Connection, Transaction, IsLockRequired)
        Me.ActionCommand = New SqlClient.SqlCommand
        Me.ConnectionType = DBConnectionType.MSSQL
        Try
            Me.SetFieldValuesToFieldMembers(Nothing)
        Catch NFE As DailyStatisticsNotFoundException
            Throw NFE
        Catch OFE As DailyStatisticsOverflowException
            Throw OFE
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
#End Region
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
            If Me.IsLockRequired Then
                SqlStr = "SELECT * FROM " & Me.Table & " WITH (UPDLOCK) " & "WHERE " & _
                    Me.Condition
            Else
                SqlStr = "SELECT * FROM " & Me.Table & _
                    " WHERE " & Me.Condition
            End If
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
                    Throw New DailyStatisticsOverflowException(Me.Condition)
                End If
            Else
                DbReader.Close()
                Command.Dispose()
                Throw New DailyStatisticsNotFoundException(Me.Condition)
            End If

            ' Close the Reader and the connection only if owned by this function
            DbReader.Close()
            Command.Dispose()

        Catch rrEx As DailyStatisticsNotFoundException
            Throw rrEx
        Catch rrEx1 As DailyStatisticsOverflowException
            Throw rrEx1
        Catch Ex As Exception
            Throw Ex
        Finally
            If DbReader IsNot Nothing AndAlso DbReader.IsClosed = False Then
                DbReader.Close()
            End If
            Command.Dispose()
        End Try
    End Sub
End Class
#End Region
#Region "DailyStockDetail"
<Serializable()> _
Partial Public Class DailyStockDetail
    Inherits GenericDailyStockDetail
#Region "New"
    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.new(Connection, Transaction)
        Me.ActionCommand = New SqlClient.SqlCommand
        Me.ConnectionType = DBConnectionType.MSSQL
    End Sub
    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.new(Condition, Connection, Transaction, IsLockRequired)
        Me.ActionCommand = New SqlClient.SqlCommand
        Me.ConnectionType = DBConnectionType.MSSQL
        Try
            Me.SetFieldValuesToFieldMembers(Nothing)
        Catch NFE As DailyStockDetailNotFoundException
            Throw NFE
        Catch OFE As DailyStockDetailOverflowException
            Throw OFE
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
#End Region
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
            If Me.IsLockRequired Then
                SqlStr = "SELECT * FROM " & Me.Table & " WITH (UPDLOCK) " & "WHERE " & _
                    Me.Condition
            Else
                SqlStr = "SELECT * FROM " & Me.Table & _
                    " WHERE " & Me.Condition
            End If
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
                    Throw New DailyStockDetailOverflowException(Me.Condition)
                End If
            Else
                DbReader.Close()
                Command.Dispose()
                Throw New DailyStockDetailNotFoundException(Me.Condition)
            End If

            ' Close the Reader and the connection only if owned by this function
            DbReader.Close()
            Command.Dispose()

        Catch rrEx As DailyStockDetailNotFoundException
            Throw rrEx
        Catch rrEx1 As DailyStockDetailOverflowException
            Throw rrEx1
        Catch Ex As Exception
            Throw Ex
        Finally
            If DbReader IsNot Nothing AndAlso DbReader.IsClosed = False Then
                DbReader.Close()
            End If
            Command.Dispose()
        End Try
    End Sub
End Class
#End Region
#Region "CustomerRateCategory"
<Serializable()> _
Partial Public Class CustomerRateCategory
    Inherits GenericCustomerRateCategory
#Region "New"
    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.new(Connection, Transaction)
        Me.ActionCommand = New SqlClient.SqlCommand
        Me.ConnectionType = DBConnectionType.MSSQL
    End Sub
    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.new(Condition, Connection, Transaction, IsLockRequired)
        Me.ActionCommand = New SqlClient.SqlCommand
        Me.ConnectionType = DBConnectionType.MSSQL
        Try
            Me.SetFieldValuesToFieldMembers(Nothing)
        Catch NFE As CustomerRateCategoryNotFoundException
            Throw NFE
        Catch OFE As CustomerRateCategoryOverflowException
            Throw OFE
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
#End Region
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
                SqlStr = "SELECT * FROM " & Me.Table & " WITH (UPDLOCK) " & "WHERE " & _
                    Me.Condition
            Else
                SqlStr = "SELECT * FROM " & Me.Table & _
                    " WHERE " & Me.Condition
            End If
            ' open the database connection and read the db record.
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
                    Throw New CustomerRateCategoryOverflowException(Me.Condition)
                End If
            Else
                DbReader.Close()
                Command.Dispose()
                Throw New CustomerRateCategoryNotFoundException(Me.Condition)
            End If

            ' Close the Reader and the connection only if owned by this function
            DbReader.Close()
            Command.Dispose()

        Catch rrEx As CustomerRateCategoryNotFoundException
            Throw rrEx
        Catch rrEx1 As CustomerRateCategoryOverflowException
            Throw rrEx1
        Catch Ex As Exception
            Throw Ex
        Finally
            If DbReader IsNot Nothing AndAlso DbReader.IsClosed = False Then
                DbReader.Close()
            End If
            Command.Dispose()
        End Try
    End Sub
    Public Shared Sub DeleteAll(ByVal Tempcon As IDbConnection, ByVal TempTrans As IDbTransaction, ByVal Condition As String)
        '---------------------------------------------------------------------------------
        '  Purpose: This function deletes all the records specified by the 
        '           selection criteria.
        '---------------------------------------------------------------------------------
        Dim Command As SqlClient.SqlCommand
        Try
            Command = New SqlClient.SqlCommand
            With Command
                .Connection = Tempcon
                .Transaction = TempTrans
                .CommandText = "Delete From CustomerRateCategory where " & Condition
                .CommandType = CommandType.Text
                .CommandTimeout = 0
            End With

            Command.ExecuteNonQuery()
            Command.Dispose()

        Catch Ex As Exception
            Throw Ex
        End Try
    End Sub
End Class
#End Region
