Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports Fennoren

''' <summary>
''' Binds the generic MSalesCreditDebitInfo record to SQL Server, loading exactly one row by
''' condition and offering a bulk delete by criteria.
''' </summary>
<Serializable()> Public Class MSalesCreditDebitInfo
    Inherits Fennoren.DShopaid.GenericMSalesCreditDebitInfo

    ''' <summary>
    ''' Attaches the connection, the optional transaction and a SQL Server command without reading
    ''' any row.
    ''' </summary>
    Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Me.ActionCommand = New SqlCommand
        Me.ConnectionType = DBConnectionType.MSSQL
    End Sub

    ''' <summary>
    ''' Reads the one row matching Condition during construction.
    ''' MSalesCreditDebitInfoNotFoundException or MSalesCreditDebitInfoOverflowException escapes
    ''' when the match count is not exactly one.
    ''' </summary>
    Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)

        Me.ActionCommand = New SqlCommand
        Me.ConnectionType = DBConnectionType.MSSQL
        Try
            Me.SetFieldValuesToFieldMembers(Nothing)
        Catch ex As MSalesCreditDebitInfoNotFoundException
            Throw ex
        Catch ex As MSalesCreditDebitInfoOverflowException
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
            ' UPDLOCK is added only on request, and it keeps the row locked against other updaters
            ' for the rest of the caller's transaction.
            If Me.IsLockRequired Then
                ReadCommand = "SELECT * FROM " & Me.Table & " WITH (UPDLOCK) WHERE " & Me.Condition
            Else
                ReadCommand = "SELECT * FROM " & Me.Table & " WHERE " & Me.Condition
            End If
            tempcommand = New SqlCommand(ReadCommand, Me.Connection)
            ' Enlists the read in the caller's transaction, which SqlClient requires whenever the
            ' connection has one pending.
            tempcommand.Transaction = Me.Transaction
            tempreader = tempcommand.ExecuteReader
            If tempreader.HasRows Then
                tempreader.Read()
                MyBase.SetFieldValuesToFieldMembers(tempreader)
                ' A second row means Condition is not unique. The values from the first row are
                ' already mapped when Overflow is thrown.
                If tempreader.Read() Then
                    tempreader.Close()
                    tempcommand.Dispose()
                    Throw New MSalesCreditDebitInfoOverflowException(Me.Condition)
                Else
                    tempreader.Close()
                    tempcommand.Dispose()
                End If
            Else
                tempreader.Close()
                tempcommand.Dispose()
                Throw New MSalesCreditDebitInfoNotFoundException(Me.Condition)
            End If

        Catch ex As MSalesCreditDebitInfoNotFoundException
            Throw ex
        Catch ex As MSalesCreditDebitInfoOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally
            If tempreader IsNot Nothing AndAlso Not tempreader.IsClosed Then
                tempreader.Close()
            End If
            If tempcommand IsNot Nothing Then
                tempcommand.Dispose()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Deletes all rows matching the Criteria fragment, with no command timeout. For example,
    ''' "CustomerId = 7" becomes "Delete From MSalesCreditDebitInfo where CustomerId = 7".
    ''' </summary>
    Public Shared Sub DeleteAll(ByVal Tempcon As IDbConnection, ByVal TempTrans As IDbTransaction, ByVal Criteria As String)
        Dim TempCommand As SqlCommand
        Try
            TempCommand = New System.Data.SqlClient.SqlCommand
            With TempCommand
                .Connection = Tempcon
                .Transaction = TempTrans
                .CommandText = "Delete From MSalesCreditDebitInfo where " + Criteria
                .CommandType = System.Data.CommandType.Text
                .CommandTimeout = 0
            End With
            TempCommand.ExecuteNonQuery()
            TempCommand.Dispose()

        Catch ex As Exception
            Throw ex
        End Try

    End Sub


End Class
