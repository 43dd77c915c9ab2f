Option Strict On
Option Explicit On

Imports System.Data
Imports Fennoren
Imports System.Data.SqlClient


Namespace Data4Sql

''' <summary>
''' Loads exactly one product rate group row from SQL Server into the inherited field members. The
''' constructor that takes a condition queries at once: it builds "SELECT * FROM" the inherited
''' Table, then the condition as a raw WHERE clause, and hands the first row to the base class
''' mapping. No matching row raises ProductRateGroupNotFoundException, and more than one raises
''' ProductRateGroupOverflowException, each carrying the condition text. Both constructors put a new
''' SqlCommand in ActionCommand and set ConnectionType to Sql on the inherited members.
''' </summary>
<Serializable()> _
Public Class ProductRateGroup
    Inherits GenericProductRateGroup


    ''' <summary>
    ''' Runs no query, so the field members keep whatever the base constructor gave them.
    ''' </summary>
    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Me.ActionCommand = New SqlClient.SqlCommand
        Me.ConnectionType = DBConnectionType.Sql
    End Sub

    ''' <summary>
    ''' Condition is pasted verbatim after WHERE, so it must be a complete SQL predicate; the base
    ''' constructor receives it before the lookup below reads Me.Condition.
    ''' </summary>
    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.ActionCommand = New SqlClient.SqlCommand
        Me.ConnectionType = DBConnectionType.Sql
        Try
            ' The Reader argument is ignored by this override, which opens its own reader, so
            ' Nothing is passed.
            Me.SetFieldValuesToFieldMembers(Nothing)
        Catch Exc As ProductRateGroupNotFoundException
            Throw Exc
        Catch Exc As ProductRateGroupOverflowException
            Throw Exc
        Catch Exc As Exception
            Throw Exc
        End Try
    End Sub

    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Dim ExecuteCommand As SqlCommand = Nothing
        Dim CommandString As String
        Dim DataReader As SqlDataReader = Nothing

        Try

            ' For example, a Condition of "Id = 5" yields "SELECT * FROM " plus the Table value
            ' plus " WHERE Id = 5".
            CommandString = "SELECT * FROM " & Table & " WHERE " & Condition

            ExecuteCommand = New SqlCommand(CommandString, CType(Connection, SqlConnection))
            ' A Nothing transaction casts to Nothing, so the command then runs outside any
            ' transaction; a connection that is not a SqlConnection fails here with
            ' InvalidCastException.
            ExecuteCommand.Transaction = CType(Transaction, SqlTransaction)
            DataReader = ExecuteCommand.ExecuteReader()

            If (DataReader.HasRows) Then
                ' Read moves onto the first row so the base mapping sees its columns.
                DataReader.Read()
                MyBase.SetFieldValuesToFieldMembers(DataReader)
                ' A second successful Read means the condition matched several rows; the fields
                ' already hold the first row's values when the overflow exception is raised.
                If (DataReader.Read()) Then
                    DataReader.Close()
                    ExecuteCommand.Dispose()
                    Throw New ProductRateGroupOverflowException(Me.Condition)
                Else
                    DataReader.Close()
                    ExecuteCommand.Dispose()
                End If
            Else
                DataReader.Close()
                ExecuteCommand.Dispose()
                Throw New ProductRateGroupNotFoundException(Me.Condition)
            End If

        Catch Exc As ProductRateGroupNotFoundException
            Throw Exc
        Catch Exc As ProductRateGroupOverflowException
            Throw Exc
        Catch Exc As Exception
            Throw Exc
        Finally
            ' Repeats the cleanup so that a failure in ExecuteReader or in the base mapping still
            ' releases the reader and command; closing or disposing them a second time has no
            ' further effect.
            If DataReader IsNot Nothing Then DataReader.Close()
            If ExecuteCommand IsNot Nothing Then ExecuteCommand.Dispose()
        End Try
    End Sub


End Class
End Namespace
