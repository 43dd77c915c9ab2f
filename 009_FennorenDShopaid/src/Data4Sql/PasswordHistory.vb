Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Data.SqlTypes
Imports Fennoren

Namespace Data4Sql
''' <summary>
''' Reads a single password history row with SqlClient, using the base's connection and optional
''' transaction.
''' </summary>
<Serializable()> _
Public Class PasswordHistory
    Inherits GenericPasswordHistory
    ''' <summary>
    ''' Creates an instance without reading the database and gives the base a new, empty SqlCommand.
    ''' </summary>
    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        MyBase.ActionCommand = New SqlCommand()
    End Sub

    ''' <summary>
    ''' Loads the row named by Condition at once. Zero matches throw
    ''' PasswordHistoryNotFoundException and several matches throw PasswordHistoryOverflowException.
    ''' </summary>
    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Condition, Connection, Transaction)
        MyBase.ActionCommand = New SqlCommand()
        Try
            SetFieldValuesToFieldMembers(Nothing)
        Catch oNFEx As PasswordHistoryNotFoundException
            Throw oNFEx
        Catch oOFEx As PasswordHistoryOverflowException
            Throw oOFEx
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Ignores Reader, runs its own query against MyBase.Table inside the base's transaction, and
    ''' passes the first row to the base for mapping.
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
                ' If the base mapping fails, the reader and command are released, and the bare
                ' Throw passes the original exception up.
                Try
                    MyBase.SetFieldValuesToFieldMembers(myRdr)
                Catch
                    myRdr.Close()
                    myCmd.Dispose()
                    Throw
                End Try
                ' A second row means Condition is not unique. The first row's values are already
                ' in the members when the overflow is thrown.
                If myRdr.Read() Then
                    ' make sure only one object is returned
                    myRdr.Close()
                    myCmd.Dispose()
                    Throw New PasswordHistoryOverflowException(MyBase.Condition)
                Else
                    myRdr.Close()
                    myCmd.Dispose()
                End If
            Else
                ' No matching row: resources are released here, then
                ' PasswordHistoryNotFoundException is raised.
                myRdr.Close()
                myCmd.Dispose()
                Throw New PasswordHistoryNotFoundException(MyBase.Condition)
            End If
        Catch oNFEx As PasswordHistoryNotFoundException
            Throw oNFEx
        Catch oOFEx As PasswordHistoryOverflowException
            Throw oOFEx
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

End Class
End Namespace
