Imports System.Data.SqlClient
Imports Fennoren.Win.ShopaidExceptions
''' <summary>
''' SQL Server version of the product drug entity. The Condition constructor loads a single row and
''' can lock it for the caller's transaction.
''' </summary>
<Serializable()> _
Public Class ProductDrug
    Inherits GenericProductDrug
    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Me.ActionCommand = New SqlCommand
        Me.ConnectionType = DBConnectionType.MSSQL
    End Sub
    ''' <summary>
    ''' Zero matching rows give ProductDrugNotFoundException. More than one gives
    ''' ProductDrugOverflowException, after the fields are filled from the first row.
    ''' </summary>
    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.ActionCommand = New SqlCommand
        Me.ConnectionType = DBConnectionType.MSSQL
        Try
            SetFieldValuesToFieldMembers(Nothing)
        Catch eR1 As ProductDrugNotFoundException
            Throw eR1
        Catch eR2 As ProductDrugOverflowException
            Throw eR2
        Catch ei As Exception
            Throw ei
        End Try
    End Sub
    ''' <summary>
    ''' The Reader argument is ignored. A fresh reader is opened from Table and Condition, and its
    ''' first row feeds the base mapping.
    ''' </summary>
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Dim Command As SqlCommand
        Dim Reader1 As SqlClient.SqlDataReader
        Try
            Dim SqlStr As String
            ' The update lock only lasts past this statement when Transaction is set. Otherwise it
            ' is released when the statement completes.
            If Me.IsLockRequired Then
                SqlStr = "SELECT * FROM " & Me.Table & " WITH (UPDLOCK) WHERE " & Me.Condition
            Else
                SqlStr = "SELECT * FROM " & Me.Table & " WHERE " & Me.Condition
            End If
            Command = New SqlCommand(SqlStr, CType(Me.Connection, SqlClient.SqlConnection))
            Command.Transaction = CType(Me.Transaction, SqlClient.SqlTransaction)
            Reader1 = Command.ExecuteReader()
            If Reader1.HasRows Then
                Reader1.Read()
                MyBase.SetFieldValuesToFieldMembers(Reader1)
                ' A successful second Read means Condition is not unique.
                If Reader1.Read Then
                    Reader1.Close()
                    Command.Dispose()
                    Throw New ProductDrugOverflowException(Me.Condition)
                End If
                Reader1.Close()
                Command.Dispose()
            Else
                Reader1.Close()
                Command.Dispose()
                Throw New ProductDrugNotFoundException(Me.Condition)
            End If
        Catch eR1 As ProductDrugNotFoundException
            Throw eR1
        Catch eR2 As ProductDrugOverflowException
            Throw eR2
        Catch ei As Exception
            Throw ei
        Finally
            ' Finally closes the reader if an earlier step left it open.
            If Reader1 IsNot Nothing AndAlso Not Reader1.IsClosed Then Reader1.Close()
            Command.Dispose()
        End Try
    End Sub
End Class
