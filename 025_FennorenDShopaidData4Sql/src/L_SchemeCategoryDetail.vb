Option Explicit On 
Option Strict On
Imports System.Data.SqlClient

''' <summary>
''' Each instance stands for one row of the table named by the base class's Table property, and this
''' subclass loads that row with a SQL Server query of its own.
''' </summary>
<Serializable()> _
Public Class L_SchemeCategoryDetail
    Inherits Fennoren.DShopaid.GenericL_SchemeCategoryDetail


    ' This constructor is requried to create a new Item
    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ' The SQL Server command object and connection type are set after the base constructor
        ' returns, so they replace whatever the base assigned to these members.
        Me.ActionCommand = New SqlClient.SqlCommand
        Me.ConnectionType = DBConnectionType.MSSQL
    End Sub


    ' This constructor is requried to create an object of an existing item.
    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        ' Condition is raw SQL text placed after WHERE. It must match exactly one row, or
        ' construction ends with the matching exception.
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.ActionCommand = New SqlClient.SqlCommand
        Me.ConnectionType = DBConnectionType.MSSQL

        Try
            ' Nothing is passed because the override below ignores its Reader argument and opens
            ' its own reader.
            Me.SetFieldValuesToFieldMembers(Nothing)
        Catch e As Fennoren.DShopaid.L_SchemeCategoryDetailNotFoundException
            Throw e
        Catch e As Fennoren.DShopaid.L_SchemeCategoryDetailOverflowException
            Throw e
        Catch e As Exception
            Throw e
        End Try
    End Sub


    ' This method is requried to fill the Item Column values from the database to the object field members
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try

            ' The IsLockRequired value given to the constructor adds no lock hint here, so the
            ' query is the same either way.
            Dim cmdText As String = "SELECT * FROM " & Me.Table & " WHERE " & Me.Condition
            Dim cmd As New SqlClient.SqlCommand(cmdText, CType(Me.Connection, SqlClient.SqlConnection))
            cmd.Transaction = CType(Me.Transaction, SqlClient.SqlTransaction)

            Dim dataReader As SqlClient.SqlDataReader = cmd.ExecuteReader()

            ' A Condition matching 0 rows raises NotFound and 1 row fills the members. With 2 or
            ' more rows, Overflow is raised after the first row's values are already copied into
            ' the members.
            If dataReader.HasRows Then
                dataReader.Read()
                MyBase.SetFieldValuesToFieldMembers(dataReader)
                If dataReader.Read Then
                    ' The reader is closed before throwing so the connection is free for later
                    ' commands, since a SqlConnection allows one open reader at a time unless
                    ' multiple active result sets are enabled.
                    dataReader.Close()
                    cmd.Dispose()
                    Throw New Fennoren.DShopaid.L_SchemeCategoryDetailOverflowException(Me.Condition)
                End If
                dataReader.Close()
                cmd.Dispose()
            Else
                dataReader.Close()
                cmd.Dispose()
                Throw New Fennoren.DShopaid.L_SchemeCategoryDetailNotFoundException(Me.Condition)
            End If
        Catch e As Fennoren.DShopaid.L_SchemeCategoryDetailNotFoundException
            Throw e
        Catch e As Fennoren.DShopaid.L_SchemeCategoryDetailOverflowException
            Throw e
        Catch e As Exception
            Throw e
        End Try
    End Sub

End Class
