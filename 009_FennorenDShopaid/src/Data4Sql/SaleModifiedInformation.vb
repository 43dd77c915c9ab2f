Imports System.Data.SqlClient
Imports Fennoren.DShopaid.Data

Namespace Data4Sql
<Serializable()>
Public Class SaleModifiedInformation
    Inherits GenericSaleModifiedInformation

    Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ActionCommand = New SqlCommand
        ConnectionType = DBConnectionType.SqlConnectionType
    End Sub

    ''' <summary>
    ''' Loads an existing row as soon as the object is built. Condition is the text after WHERE, and
    ''' it is passed to the base class. The override below builds its own reader, so it is called
    ''' with Nothing. It throws NotFound when no row matches and Overflow when more than one does.
    ''' </summary>
    Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ActionCommand = New SqlCommand
        ConnectionType = DBConnectionType.SqlConnectionType
        Try
            Me.SetFieldValuesToFieldMembers(Nothing)
        Catch ex As SaleModifiedInformationNotFoundException
            Throw ex
        Catch ex1 As SaleModifiedInformationOverflowException
            Throw ex1
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' The Reader argument is ignored. The query runs against the base class's Table, Condition,
    ''' Connection and Transaction.
    ''' </summary>
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        Dim reader0 As SqlDataReader
        Dim Str As String
        Dim Tempcmd As SqlCommand
        Try
            Str = "SELECT * FROM " & Table & " WHERE " & Condition
            Tempcmd = New SqlCommand(Str, Connection)
            ' SqlClient refuses to execute a command on a connection with a pending transaction
            ' unless the command is enlisted in it.
            Tempcmd.Transaction = Transaction
            reader0 = Tempcmd.ExecuteReader
            If reader0.HasRows Then
                reader0.Read()
                ' Only the first row is mapped into the fields. The second Read below checks that
                ' the row is unique. If Condition matches two rows, the fields are already filled
                ' from the first when Overflow is thrown.
                MyBase.SetFieldValuesToFieldMembers(reader0)
                If reader0.Read Then
                    ' The reader is closed before throwing, so the shared connection is free for
                    ' its next command.
                    reader0.Close()
                    Tempcmd.Dispose()
                    Throw New SaleModifiedInformationOverflowException(Condition)
                End If
                reader0.Close()
                Tempcmd.Dispose()
            Else
                reader0.Close()
                Tempcmd.Dispose()

                Throw New SaleModifiedInformationNotFoundException(Condition)
            End If
        Catch ex As SaleModifiedInformationNotFoundException
            Throw ex
        Catch ex1 As SaleModifiedInformationOverflowException
            Throw ex1
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

End Class
End Namespace
