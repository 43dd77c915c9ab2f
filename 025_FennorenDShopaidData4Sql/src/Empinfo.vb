#If SqlClient = True Then

Imports Fennoren
Imports System.Data.SqlClient

''' <summary>
''' SQL Server implementation of GenericEmpinfo, holding only the provider-specific command and the
''' single-row load.
''' </summary>
<Serializable()> _
Public Class Empinfo
    Inherits GenericEmpinfo


#Region "-----Constructors-----"

    ''' <summary>
    ''' Performs provider setup without a load, so field values stay as the base constructor set
    ''' them.
    ''' </summary>
    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Me.ActionCommand = New SqlCommand
        Me.ConnectionType = DBConnectionType.MSSQL
    End Sub

    ''' <summary>
    ''' Condition, Transaction and the lock flag go to the base constructor. The load at the end of
    ''' this constructor reads them back through Me.Condition, Me.Transaction and Me.IsLockRequired.
    ''' </summary>
    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, _
                    Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.ActionCommand = New SqlCommand
        Me.ConnectionType = DBConnectionType.MSSQL

        Try
            ' Nothing is a placeholder argument that the override never uses.
            SetFieldValuesToFieldMembers(Nothing)
        Catch ex As EmpinfoNotFoundException
            Throw ex
        Catch ex1 As EmpinfoOverflowException
            Throw ex1
        Catch ex2 As Exception
            Throw ex2
        End Try

    End Sub
#End Region


#Region "-----Subroutines-----"
    ''' <summary>
    ''' Builds and runs SELECT * over the inherited table name, so the base receives every column of
    ''' the row.
    ''' </summary>
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Dim Sql As String
        Dim Comm As SqlClient.SqlCommand
        Dim DR As SqlClient.SqlDataReader

        Try
            If Me.IsLockRequired Then
                Sql = "SELECT * FROM " & Me.Table & " WITH (UPDLOCK) WHERE " & Me.Condition
            Else
                Sql = "SELECT * FROM " & Me.Table & " WHERE " & Me.Condition
            End If

            Comm = New SqlClient.SqlCommand(Sql, Me.Connection)
            ' Attaching the transaction keeps the read inside the caller's unit of work.
            Comm.Transaction = Me.Transaction
            DR = Comm.ExecuteReader

            ' For example, a condition on a unique key yields one row and a normal return. A
            ' condition matching two rows still copies the first row into the fields before
            ' EmpinfoOverflowException is raised.
            If DR.HasRows Then
                DR.Read()
                MyBase.SetFieldValuesToFieldMembers(DR)
                If DR.Read Then
                    DR.Close()
                    Comm.Dispose()
                    Throw New Fennoren.DShopaid.EmpinfoOverflowException(Me.Condition)
                Else
                    DR.Close()
                    Comm.Dispose()
                    Exit Sub
                End If
            Else
                DR.Close()
                Comm.Dispose()
                Throw New Fennoren.DShopaid.EmpinfoNotFoundException(Me.Condition)
            End If

        Catch ex As Fennoren.DShopaid.EmpinfoNotFoundException
            Throw ex
        Catch ex1 As Fennoren.DShopaid.EmpinfoOverflowException
            Throw ex1
        Catch ex2 As System.Exception
            Throw ex2
        Finally
            ' The guards let the same cleanup serve both early failures and paths that have
            ' already closed the reader.
            If DR IsNot Nothing AndAlso DR.IsClosed = False Then DR.Close()
            If Comm IsNot Nothing Then Comm.Dispose()
        End Try

    End Sub
#End Region
End Class
#End If
