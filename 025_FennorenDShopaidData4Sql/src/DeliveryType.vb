Imports fennoren.Win.ShopaidExceptions
Imports System.Data.SqlClient
''' <summary>
''' Reads exactly one DeliveryType row into the base class's members over SqlClient, with an
''' optional update lock.
''' </summary>
<Serializable()> Public Class DeliveryType
    Inherits GenericDeliveryType

    Public Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Me.ActionCommand = New SqlCommand
        Me.ConnectionType = DBConnectionType.MSSQL
    End Sub

    ''' <summary>
    ''' Construction performs the read, so DeliveryTypeNotFoundException or
    ''' DeliveryTypeOverflowException can come out of New.
    ''' </summary>
    Public Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.ActionCommand = New SqlCommand
        Me.ConnectionType = DBConnectionType.MSSQL

        Try
            SetFieldValuesToFieldMembers(Nothing)
        Catch ex As DeliveryTypeNotFoundException
            Throw ex
        Catch ex As DeliveryTypeOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        Dim TempCmd As SqlClient.SqlCommand
        Dim sql As String
        Dim TempReader As SqlClient.SqlDataReader
        Try
            ' With IsLockRequired, Condition "A=1" becomes SELECT * FROM <Table> WITH (UPDLOCK)
            ' WHERE A=1. The lock only outlives this statement inside Transaction.
            If IsLockRequired = True Then
                sql = "SELECT * FROM " & Me.Table & " WITH (UPDLOCK) WHERE " & Me.Condition
            Else
                sql = "SELECT * FROM " & Me.Table & " WHERE " & Me.Condition
            End If
            TempCmd = New SqlClient.SqlCommand(sql, CType(Connection, SqlClient.SqlConnection))
            TempCmd.Transaction = CType(Me.Transaction, SqlClient.SqlTransaction)
            TempReader = TempCmd.ExecuteReader
            If TempReader.HasRows Then
                TempReader.Read()
                MyBase.SetFieldValuesToFieldMembers(TempReader)
                ' A further row means the condition matched several records; the members already
                ' hold the first one.
                If TempReader.Read Then
                    TempReader.Close()
                    TempCmd.Dispose()
                    Throw New DeliveryTypeOverflowException(Me.Condition)
                Else
                    TempReader.Close()
                    TempCmd.Dispose()
                    Exit Sub
                End If
            Else
                TempReader.Close()
                TempCmd.Dispose()
                Throw New DeliveryTypeNotFoundException(Me.Condition)
            End If
        Catch ex As DeliveryTypeNotFoundException
            Throw ex
        Catch ex As DeliveryTypeOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally
            ' Closes the reader and disposes the command when an exception bypassed the explicit
            ' closes.
            If TempReader IsNot Nothing AndAlso TempReader.IsClosed = False Then TempReader.Close()
            If TempCmd IsNot Nothing Then TempCmd.Dispose()
        End Try
    End Sub

End Class
