Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports Fennoren

''' <summary>
''' Binds the generic NumberSeries record to SQL Server, loading exactly one row chosen by a SQL
''' condition and optionally locking it.
''' </summary>
<Serializable()> Public Class NumberSeries
    Inherits Fennoren.DShopaid.GenericNumberSeries

    ''' <summary>
    ''' Binds the connection and optional transaction only; the fields stay unset until something
    ''' loads them.
    ''' </summary>
    Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Me.ActionCommand = New SqlCommand
        Me.ConnectionType = DBConnectionType.MSSQL
    End Sub

    ''' <summary>
    ''' Loads the series row at once. Setting IsLockRequired inside a transaction keeps other
    ''' writers off that row until the transaction commits or rolls back.
    ''' </summary>
    Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)

        Me.ActionCommand = New SqlCommand
        Me.ConnectionType = DBConnectionType.MSSQL
        Try
            Me.SetFieldValuesToFieldMembers(Nothing)
        Catch ex As NumberSeriesNotFoundException
            Throw ex
        Catch ex As NumberSeriesOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)

        Dim tempcommand As SqlCommand
        Dim ReadCommand As String
        Dim tempreader As SqlDataReader

        Try
            If Me.IsLockRequired Then
                ReadCommand = "SELECT * FROM " & Me.Table & " WITH (UPDLOCK) WHERE " & Me.Condition
            Else
                ReadCommand = "SELECT * FROM " & Me.Table & " WHERE " & Me.Condition
            End If
            tempcommand = New SqlCommand(ReadCommand, Me.Connection)
            ' Binding the command to the caller's transaction keeps the read and any UPDLOCK
            ' inside that transaction's scope.
            tempcommand.Transaction = Me.Transaction
            tempreader = tempcommand.ExecuteReader
            If tempreader.HasRows Then
                tempreader.Read()
                MyBase.SetFieldValuesToFieldMembers(tempreader)
                ' Another row after the mapped one triggers NumberSeriesOverflowException, even
                ' though the fields already hold the first row's values.
                If tempreader.Read() Then
                    tempreader.Close()
                    tempcommand.Dispose()
                    Throw New NumberSeriesOverflowException(Me.Condition)
                Else
                    tempreader.Close()
                    tempcommand.Dispose()
                End If
            Else
                ' An empty result closes the reader and raises NumberSeriesNotFoundException
                ' carrying Condition.
                tempreader.Close()
                tempcommand.Dispose()
                Throw New NumberSeriesNotFoundException(Me.Condition)
            End If

        Catch ex As NumberSeriesNotFoundException
            Throw ex
        Catch ex As NumberSeriesOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally
            ' Ensures the reader and command are released when an exception interrupts the normal
            ' flow.
            If tempreader IsNot Nothing AndAlso Not tempreader.IsClosed Then
                tempreader.Close()
            End If
            If tempcommand IsNot Nothing Then
                tempcommand.Dispose()
            End If
        End Try
    End Sub

End Class
