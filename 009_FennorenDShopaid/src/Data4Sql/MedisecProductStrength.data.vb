Option Strict On
Option Explicit On

Imports System.Data
Imports Fennoren
Imports System.Data.SqlClient


Namespace Data4Sql

''' <summary>
''' Loads one product strength row from SQL Server into the inherited field members, using the same
''' lookup as the other entities here. The condition constructor runs "SELECT * FROM" the Table with
''' the given WHERE text at once. Zero rows raise ProductStrengthNotFoundException and more than one
''' raise ProductStrengthOverflowException. Cleanup is done inline on each branch; a failure in the
''' base mapping closes the reader and disposes the command before it is rethrown.
''' </summary>
<Serializable()> _
Public Class ProductStrength
    Inherits GenericProductStrength


    ''' <summary>
    ''' Runs no query; the field members keep what the base constructor set.
    ''' </summary>
    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Me.ActionCommand = New SqlClient.SqlCommand
        Me.ConnectionType = DBConnectionType.Sql
    End Sub

    ''' <summary>
    ''' Condition must be a complete SQL predicate, because it is appended verbatim after WHERE.
    ''' </summary>
    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.ActionCommand = New SqlClient.SqlCommand
        Me.ConnectionType = DBConnectionType.Sql
        Try
            Me.SetFieldValuesToFieldMembers(Nothing)
        Catch Exc As ProductStrengthNotFoundException
            Throw Exc
        Catch Exc As ProductStrengthOverflowException
            Throw Exc
        Catch Exc As Exception
            Throw Exc
        End Try
    End Sub

    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Dim ExecuteCommand As SqlCommand
        Dim CommandString As String
        Dim DataReader As SqlDataReader

        Try

            ' For example, a Condition of "Code = 'A'" gives "SELECT * FROM " plus the Table value
            ' plus " WHERE Code = 'A'".
            CommandString = "SELECT * FROM " & Table & " WHERE " & Condition

            ExecuteCommand = New SqlCommand(CommandString, CType(Connection, SqlConnection))
            ExecuteCommand.Transaction = CType(Transaction, SqlTransaction)
            DataReader = ExecuteCommand.ExecuteReader()

            If (DataReader.HasRows) Then
                DataReader.Read()
                ' A mapping failure would otherwise leave the reader open, since this method has
                ' no Finally; the bare Throw keeps the original stack trace.
                Try
                    MyBase.SetFieldValuesToFieldMembers(DataReader)
                Catch
                    DataReader.Close()
                    ExecuteCommand.Dispose()
                    Throw
                End Try
                ' A further row means the condition matched more than one strength, and the first
                ' row is already mapped.
                If (DataReader.Read()) Then
                    DataReader.Close()
                    ExecuteCommand.Dispose()
                    Throw New ProductStrengthOverflowException(Me.Condition)
                Else
                    DataReader.Close()
                    ExecuteCommand.Dispose()
                End If
            Else
                DataReader.Close()
                ExecuteCommand.Dispose()
                ' Closing the reader before the throw frees the connection for the caller's next
                ' command.
                Throw New ProductStrengthNotFoundException(Me.Condition)
            End If

        Catch Exc As ProductStrengthNotFoundException
            Throw Exc
        Catch Exc As ProductStrengthOverflowException
            Throw Exc
        Catch Exc As Exception
            Throw Exc
        End Try
    End Sub


End Class
End Namespace
