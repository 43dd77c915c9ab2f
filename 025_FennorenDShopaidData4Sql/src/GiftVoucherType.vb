Imports Fennoren.DShopaid.Data4Sql.GiftVoucherTypeNotFoundException
Imports Fennoren.DShopaid.Data4Sql.GiftVoucherTypeOverflowException
Imports Fennoren.DShopaid.DCommon

Imports System.Data
Imports System.Data.SqlClient
Imports Fennoren.DShopaid.DShopaidExceptions

<Serializable()> _
Public Class GiftVoucherType
    Inherits GenericGiftVoucherType

    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)

        ActionCommand = New SqlCommand
        ConnectionType = DBConnectionType.MSSQL
    End Sub

    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)

        ActionCommand = New SqlCommand
        ConnectionType = DBConnectionType.MSSQL                 ' 13 oct 2004 additions/changes. 
        Try
            SetFieldValuesToFieldMembers(Nothing)
        Catch ex As GiftVoucherTypeNotFoundException
            Throw ex
        Catch ex As GiftVoucherTypeOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        Dim myCommand As SqlCommand
        Dim ExecuteSelectQuery As String
        Dim DataReader As SqlDataReader
        Try
            If IsLockRequired Then
                ExecuteSelectQuery = "SELECT * FROM " & Table & " WITH (UPDLOCK) WHERE " & Condition
            Else
                ExecuteSelectQuery = "SELECT * FROM " & Table & " WHERE " & Condition
            End If

            myCommand = New SqlCommand(ExecuteSelectQuery, Connection)
            myCommand.Transaction = Transaction     ' code added for transaction management
            DataReader = myCommand.ExecuteReader
            If DataReader.HasRows Then
                DataReader.Read()
                ' by calling the base class method to read the field values into the field members
                MyBase.SetFieldValuesToFieldMembers(DataReader)
                If (DataReader.Read()) Then
                    'the database contains >1 records for the condition specified by this wrapper instance
                    'close the datareader and the command object
                    DataReader.Close()
                    myCommand.Dispose()                     'Modification dated 06 Oct 2004 for making the code functionwise equivalent to MSAccess version
                    Throw New GiftVoucherTypeOverflowException(Condition)
                End If
                ' close the datareader as the row(s) have been read into the field members
                DataReader.Close()
                myCommand.Dispose()                     'Modification dated 06 Oct 2004 for making the code functionwise equivalent to MSAccess version
                Return
            Else
                'the database contains no records matching the condition specified by this wrapper instance
                'close the datareader and the command object
                DataReader.Close()
                myCommand.Dispose()                     'Modification dated 06 Oct 2004 for making the code functionwise equivalent to MSAccess version
                Throw New GiftVoucherTypeNotFoundException(Condition)
            End If
        Catch ex As GiftVoucherTypeNotFoundException
            Throw ex
        Catch ex As GiftVoucherTypeOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally
            ' this block makes sure the datareader and command object are closed and/or disposed properly
            If DataReader IsNot Nothing AndAlso Not DataReader.IsClosed Then DataReader.Close()      ' Modification dated 06 Oct 2004
            If myCommand IsNot Nothing Then myCommand.Dispose()                                     ' Modification dated 06 Oct 2004
        End Try
    End Sub
End Class
