Imports System.Data.SqlClient
Imports Fennoren
Imports Fennoren.DShopaid
<Serializable()>
Public Class TempSaveHeaderforSales
    Inherits GenericTempSaveHeaderforSales
    ''' <summary>
    ''' Creates an unloaded instance bound to the given connection and optional transaction, using a
    ''' SQL Server command.
    ''' </summary>
    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Me.ActionCommand = New SqlClient.SqlCommand
        Me.ConnectionType = DBConnectionType.MSSQL
    End Sub
    ''' <summary>
    ''' Reads the matching sales header during construction; a caller gets either a loaded object or
    ''' TempSaveHeaderforSalesNotFoundException for no match or
    ''' TempSaveHeaderforSalesOverflowException for more than one.
    ''' </summary>
    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.new(Condition, Connection, Transaction, IsLockRequired)
        Me.ActionCommand = New SqlClient.SqlCommand
        Me.ConnectionType = DBConnectionType.MSSQL
        Try
            SetFieldValuesToFieldMembers(Nothing)
        Catch ex As TempSaveHeaderforSalesNotFoundException
            Throw ex
        Catch ex1 As TempSaveHeaderforSalesOverflowException
            Throw ex1
        Catch ex2 As Exception
            Throw ex2
        End Try
    End Sub
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Dim ActionCommand As SqlClient.SqlCommand
        Dim SQLString As String
        Dim reader1 As SqlDataReader
        Try
            ' With IsLockRequired, the read takes update locks kept until the transaction
            ' finishes, reserving the row for a later update in that transaction.
            If (Me.IsLockRequired) Then
                SQLString = "SELECT * FROM " & Me.Table & " WITH (UPDLOCK) WHERE " & Me.Condition
            Else
                SQLString = "SELECT * FROM " & Me.Table & " WHERE " & Me.Condition
            End If
            ActionCommand = New SqlClient.SqlCommand(SQLString, Me.Connection)
            ActionCommand.Transaction = Me.Transaction
            reader1 = ActionCommand.ExecuteReader()

            ' HasRows tells an empty result apart before anything is read; only the first row is
            ' passed to the base loader.
            If (reader1.HasRows) Then
                reader1.Read()
                MyBase.SetFieldValuesToFieldMembers(reader1)
                ' Uniqueness is checked only after loading, so Condition "Status = 1" matching
                ' three rows fills the members from one row and then throws.
                If (reader1.Read()) Then
                    reader1.Close()
                    ActionCommand.Dispose()
                    Throw New TempSaveHeaderforSalesOverflowException(Me.Condition)
                Else
                    reader1.Close()
                    ActionCommand.Dispose()
                End If
            Else
                reader1.Close()
                ActionCommand.Dispose()
                Throw New TempSaveHeaderforSalesNotFoundException(Me.Condition)
            End If
        Catch ex As TempSaveHeaderforSalesNotFoundException
            Throw ex
        Catch ex1 As TempSaveHeaderforSalesOverflowException
            Throw ex1
        Catch ex2 As Exception
            Throw ex2
        Finally
            ' The IsClosed check avoids a second Close when a branch above already closed the
            ' reader.
            If reader1 IsNot Nothing AndAlso reader1.IsClosed = False Then
                reader1.Close()
            End If
            If ActionCommand IsNot Nothing Then
                ActionCommand.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Deletes every row of TempSaveHeaderForSales that Criteria selects, inside the caller's
    ''' connection and transaction, so a rollback of TempTrans restores them.
    ''' </summary>
    Public Overloads Shared Sub DeleteAll(ByVal Tempcon As IDbConnection, ByVal TempTrans As IDbTransaction, ByVal Criteria As String)
        Dim ActionCommand As SqlClient.SqlCommand
        Try
            ActionCommand = New SqlClient.SqlCommand
            With ActionCommand
                .Connection = Tempcon
                .Transaction = TempTrans
                ' Criteria is inserted as raw SQL after "where" and must be a full condition; with
                ' "BillNo = 10" only that bill's rows go, and an empty string leaves the statement
                ' without a predicate.
                .CommandText = "Delete From TempSaveHeaderForSales where " & Criteria
                .CommandType = CommandType.Text
                ' A CommandTimeout of 0 lets the delete run without a time limit.
                .CommandTimeout = 0
            End With
            ActionCommand.ExecuteNonQuery()
        Catch ex As Exception
            Throw ex
        Finally
            If ActionCommand IsNot Nothing Then ActionCommand.Dispose()
        End Try
    End Sub
End Class
