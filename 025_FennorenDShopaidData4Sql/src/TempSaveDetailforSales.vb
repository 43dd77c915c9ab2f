Imports System.Security.Permissions
Imports System.Data.SqlClient
Imports System.Data.SqlTypes
Imports System.Data
Imports Fennoren
Imports Fennoren.Win.Shopaid4Sql

<Serializable()> Partial Public Class TempSaveDetailforSales
    Inherits GenericTempSaveDetailforSales
    ''' <summary>
    ''' Prepares an instance on the given connection and optional transaction without loading data.
    ''' ActionCommand becomes a new SqlCommand and the connection type becomes MSSQL.
    ''' </summary>
    Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        MyBase.ActionCommand = New SqlCommand
        MyBase.ConnectionType = DBConnectionType.MSSQL
    End Sub
    ''' <summary>
    ''' Loads the one row that Condition matches when the object is built. Condition goes verbatim
    ''' after WHERE, and IsLockRequired adds update locks.
    ''' </summary>
    Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False) 'Initialize the record identified by Condition.
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        MyBase.ActionCommand = New SqlCommand
        MyBase.ConnectionType = DBConnectionType.MSSQL
        Try
            ' The argument is Nothing because the override issues its own query. Not-found and
            ' overflow exceptions reach the caller with their types kept.
            SetFieldValuesToFieldMembers(Nothing)
        Catch ex As TempSaveDetailforSalesNotFoundException
            Throw ex
        Catch ex As TempSaveDetailforSalesOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Selects from the base Table by Condition, copies the first row through the base method, and
    ''' demands uniqueness. No rows throws not-found. A second row throws overflow after the first
    ''' row is already in the field members.
    ''' </summary>
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Dim cmd As SqlCommand
        Dim strSql As String
        Dim sdr As SqlDataReader
        Try
            ' For Condition "BillNo = 12" with locking, the text is SELECT * FROM <table> WITH
            ' (UPDLOCK) WHERE BillNo = 12.
            If Me.IsLockRequired = True Then
                strSql = "SELECT * FROM " & Me.Table & " WITH (UPDLOCK) WHERE " & Me.Condition
            Else
                strSql = "SELECT * FROM " & Me.Table & " WHERE " & Me.Condition
            End If
            cmd = New SqlCommand(strSql, Connection)
            ' Uses the caller's transaction, which SqlClient requires when the connection has one
            ' pending.
            cmd.Transaction = Me.Transaction
            sdr = cmd.ExecuteReader()
            If sdr.HasRows = True Then
                sdr.Read()
                MyBase.SetFieldValuesToFieldMembers(sdr)
                ' Succeeding on a second Read means more than one row matched.
                If sdr.Read() = True Then
                    sdr.Close()
                    cmd.Dispose()
                    Throw New TempSaveDetailforSalesOverflowException(Me.Condition)
                Else
                    sdr.Close()
                    cmd.Dispose()
                End If
            Else
                sdr.Close()
                cmd.Dispose()
                Throw New TempSaveDetailforSalesNotFoundException(Me.Condition)
            End If
        Catch ex As TempSaveDetailforSalesNotFoundException
            Throw ex
        Catch ex As TempSaveDetailforSalesOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally
            ' Runs on every exit and closes whatever an exception left open.
            If sdr IsNot Nothing AndAlso sdr.IsClosed() = False Then
                sdr.Close()
            End If
            If cmd IsNot Nothing Then
                cmd.Dispose()
            End If
        End Try

    End Sub
    ''' <summary>
    ''' Unlike the DeleteAll methods on the PO split classes, this one has no truncate branch and
    ''' returns no row count. A transaction must be passed explicitly, and Nothing is accepted for
    ''' it.
    ''' </summary>
    Public Shared Sub DeleteAll(ByVal Tempcon As IDbConnection, ByVal TempTrans As IDbTransaction, ByVal Criteria As String)
        'Delete specific records from the database using the supplied criteria

        Dim cmd As SqlCommand
        Try

            cmd = New SqlCommand()
            With cmd
                .Connection = Tempcon
                .Transaction = TempTrans
                ' Criteria is always appended after WHERE on the fixed table
                ' TempSaveDetailForSales. "BillNo = 12" therefore deletes every row of that bill.
                .CommandText = "Delete From TempSaveDetailForSales where " & Criteria
                .CommandType = CommandType.Text
                ' A timeout of 0 lets the delete run without a time limit.
                .CommandTimeout = 0
            End With
            ' The affected-row count from ExecuteNonQuery is discarded.
            cmd.ExecuteNonQuery()

        Catch ex As Exception
            Throw ex
        Finally
            If cmd IsNot Nothing Then cmd.Dispose()
        End Try
    End Sub
End Class
