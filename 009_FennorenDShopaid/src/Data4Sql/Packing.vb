Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Data.SqlTypes
Imports Fennoren

Namespace Data4Sql
''' <summary>
''' Reads a single packing row with SqlClient, using the base's connection and optional transaction.
''' Both constructors set ConnectionType to DBConnectionType.Transaction.
''' </summary>
<Serializable()> _
Public Class Packing
    Inherits GenericPacking
    ''' <summary>
    ''' Creates an instance without reading the database and gives the base a new, empty SqlCommand.
    ''' </summary>
    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        MyBase.ActionCommand = New SqlCommand()
        MyBase.ConnectionType = DBConnectionType.Transaction
    End Sub


    ''' <summary>
    ''' IsLockRequired goes to the base class and defaults to False. The row is read at once, with
    ''' Condition pasted unchanged after WHERE.
    ''' </summary>
    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        MyBase.ActionCommand = New SqlCommand()
        MyBase.ConnectionType = DBConnectionType.Transaction
        Try
            SetFieldValuesToFieldMembers(Nothing)
        Catch oNFEx As PackingNotFoundException
            Throw oNFEx
        Catch oOFEx As PackingOverflowException
            Throw oOFEx
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Ignores Reader, runs its own query against MyBase.Table, and passes the first row to the
    ''' base for mapping.
    ''' </summary>
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            Dim myCmd As SqlCommand
            Dim query As String = "SELECT * FROM " & MyBase.Table & " WHERE " & MyBase.Condition
            myCmd = New SqlCommand(query, MyBase.Connection)
            myCmd.Transaction = MyBase.Transaction
            Dim myRdr As SqlDataReader = myCmd.ExecuteReader
            If myRdr.HasRows Then
                myRdr.Read()
                ' If the base mapping fails, the reader and command are released before the bare
                ' Throw rethrows the original exception. The outer catch then rethrows it to the
                ' caller.
                Try
                    MyBase.SetFieldValuesToFieldMembers(myRdr)
                Catch
                    myRdr.Close()
                    myCmd.Dispose()
                    Throw
                End Try
                ' A second row throws PackingOverflowException even though the first row's values
                ' have already been copied.
                If myRdr.Read() Then
                    ' make sure only one object is returned
                    myRdr.Close()
                    myCmd.Dispose()
                    Throw New PackingOverflowException(MyBase.Condition)
                Else
                    myRdr.Close()
                    myCmd.Dispose()
                End If
            Else
                ' No matching row: resources are released here, then PackingNotFoundException is
                ' raised.
                myRdr.Close()
                myCmd.Dispose()
                Throw New PackingNotFoundException(MyBase.Condition)
            End If
        Catch oNFEx As PackingNotFoundException
            Throw oNFEx
        Catch oOFEx As PackingOverflowException
            Throw oOFEx
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

End Class
End Namespace
