Imports System.data
Imports System.Data.SqlClient
Imports Fennoren
Namespace Data4Sql
''' <summary>
''' Defines a serializable SQL Server version of the generic sale record, with shared helpers that
''' clear rows and copy rows in from SaleInformation.
''' </summary>
<Serializable()> _
Public Class MSaleInformation
    Inherits GenericMSaleInformation
    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ActionCommand = New SqlCommand
        ConnectionType = DBConnectionType.SqlServer
    End Sub
    ''' <summary>
    ''' Loads the row matching Condition when the object is built; no match gives the not-found
    ''' exception and more than one gives the overflow exception.
    ''' </summary>
    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ActionCommand = New SqlCommand
        ConnectionType = DBConnectionType.SqlServer
        Try
            SetFieldValuesToFieldMembers(Nothing)
        Catch ex1 As MSaleInformationNotFoundException
            Throw (ex1)
        Catch ex2 As MSaleInformationOverflowException
            Throw (ex2)
        Catch ex As Exception
            Throw (ex)
        End Try
    End Sub
    ''' <summary>
    ''' Reads Table filtered by Condition on the object's connection and transaction, maps the first
    ''' row through the base class and rejects a second row as an overflow. The reader and command
    ''' are closed before the not-found, overflow and success exits.
    ''' </summary>
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            Dim DR As SqlDataReader
            Dim CmdText As String
            Dim Cmd As SqlCommand
            CmdText = "SELECT * FROM " & Table & " WHERE " & Condition
            Cmd = New SqlCommand(CmdText, Connection)
            Cmd.Transaction = Transaction
            DR = Cmd.ExecuteReader()

            ' The record is loacted. Extract the values in the record and set the values to the corresponding field members
            If DR.HasRows() = True Then
                DR.Read()
                MyBase.SetFieldValuesToFieldMembers(DR)
                ' Reaching this branch means at least two rows satisfy Condition.
                If DR.Read() = True Then
                    DR.Close()
                    Cmd.Dispose()
                    Throw (New MSaleInformationOverflowException(Condition))
                End If
                DR.Close()
                Cmd.Dispose()
            Else
                DR.Close()
                Cmd.Dispose()
                Throw (New MSaleInformationNotFoundException(Condition))
            End If
        Catch ex1 As MSaleInformationNotFoundException
            Throw (ex1)
        Catch ex2 As MSaleInformationOverflowException
            Throw (ex2)
        Catch ex As Exception
            Throw (ex)
        End Try
    End Sub

    ''' <summary>
    ''' Removes every MSaleInformation row matching Criteria inside the caller's transaction;
    ''' Criteria is raw SQL placed after WHERE.
    ''' </summary>
    Public Shared Sub DeleteAll(ByVal Tempcon As IDbConnection, ByVal TempTrans As IDbTransaction, ByVal Criteria As String)
        Dim Cmd As SqlCommand
        Try
            Cmd = New SqlCommand
            With Cmd
                .Connection = Tempcon
                .Transaction = TempTrans
                .CommandText = "Delete From MSaleInformation where " & Criteria
                .CommandType = CommandType.Text
                .CommandTimeout = 0
            End With
            Cmd.ExecuteNonQuery()
            Cmd.Dispose()
        Catch ex As Exception
            Throw (ex)
        End Try
    End Sub
    ''' <summary>
    ''' Copies the SaleInformation rows matching Criteria into MSaleInformation, giving each a save
    ''' tag of 0 and the supplied ModificationCount.
    ''' </summary>
    Public Shared Sub InsertFromSaleInformation(ByVal Tempcon As IDbConnection, ByVal TempTrans As IDbTransaction, ByVal Criteria As String, ByVal ModificationCount As Integer)
        Dim Cmd As SqlCommand
        Try
            Cmd = New SqlCommand
            With Cmd
                .Connection = Tempcon
                .Transaction = TempTrans
                ' No column list is given, so this works only while MSaleInformation has all
                ' SaleInformation columns in the same order, followed by the save tag and
                ' ModificationCount. With ModificationCount 2, the select list ends in "*,0 as
                ' savetag,2 as ModificationCount".
                .CommandText = "insert into MSaleInformation select *,0 as savetag," & CStr(ModificationCount) & " as ModificationCount from SaleInformation where " & Criteria
                .CommandType = CommandType.Text
                .CommandTimeout = 0
            End With
            Cmd.ExecuteNonQuery()
            Cmd.Dispose()
        Catch ex As Exception
            Throw (ex)
        End Try
    End Sub

End Class
End Namespace
