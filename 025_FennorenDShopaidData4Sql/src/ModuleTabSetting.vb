Imports Fennoren.DShopaid.GenericTable
Imports System.Data

<System.Serializable()> _
Public Class ModuleTabSetting
    Inherits GenericModuleTabSetting


    Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ActionCommand = New SqlClient.SqlCommand
        ConnectionType = DBConnectionType.MSSQL
    End Sub

    ''' <summary>
    ''' Initialize a new instance of ModuleTab setting
    ''' </summary>
    ''' <param name="Condition">The condition to search for the ModuleTab</param>
    ''' <param name="Connection">Connection object that point to the active database</param>
    ''' <exception cref="Fennoren.DShopaid.Data4Sql.ModuleTabSettingNotFoundException">
    ''' Exception raised when a ModuleTab having the specific condition is not found
    ''' </exception>
    ''' <exception cref="Fennoren.DShopaid.Data4Sql.ModuleTabSettingOverflowException">
    ''' Exception raised when multiple ModuleTab having the specific condition are found
    ''' </exception>
    Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, _
            Optional ByVal Transaction As IDbTransaction = Nothing, _
            Optional ByVal IsLockRequired As Boolean = False)

        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ActionCommand = New SqlClient.SqlCommand
        ConnectionType = DBConnectionType.MSSQL

        Try
            SetFieldValuesToFieldMembers(Nothing)

        Catch ue As ModuleTabSettingNotFoundException
            Throw ue

        Catch uo As ModuleTabSettingOverflowException
            Throw uo

        Catch ex As System.Exception
            Throw ex

        End Try

    End Sub

    ''' <summary>
    ''' Update data from the active table into this class's member
    ''' </summary>

    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)

        Dim Comm As SqlClient.SqlCommand
        Dim SQL As String
        Dim Read As SqlClient.SqlDataReader

        Try
            SQL = "SELECT * FROM " & Table & " WHERE " & Condition
            Comm = New SqlClient.SqlCommand(SQL, Connection)
            Comm.Transaction = Transaction
            Read = Comm.ExecuteReader

            If Read.HasRows Then
                Read.Read()
                MyBase.SetFieldValuesToFieldMembers(Read)
                If Read.Read Then
                    Read.Close()
                    Comm.Dispose()
                    Throw New ModuleTabSettingOverflowException(Condition)
                End If
                Read.Close()
                Comm.Dispose()
            Else
                Read.Close()
                Comm.Dispose()
                Throw New ModuleTabSettingNotFoundException(Condition)
            End If

        Catch ue As ModuleTabSettingNotFoundException
            Throw ue

        Catch uo As ModuleTabSettingOverflowException
            Throw uo

        Catch ex As System.Exception
            Throw ex

        Finally
            If Read IsNot Nothing AndAlso Not Read.IsClosed Then Read.Close()
            If Comm IsNot Nothing Then Comm.Dispose()
        End Try

    End Sub

End Class
