Imports Fennoren.DShopaid
Imports System.Data.SqlClient

''' <summary>
''' This object represents the properties and methods of a DutyRoster.
''' </summary>
<Serializable()> Public Class DutyRoster
    Inherits GenericDutyRoster


    ''' <summary>
    ''' Creates an unloaded instance. The inherited command becomes a SqlCommand and the connection
    ''' type is marked MSSQL.
    ''' </summary>
    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Me.ActionCommand = New SqlCommand
        Me.ConnectionType = Fennoren.DBConnectionType.MSSQL
    End Sub

    Public Sub New(ByVal Condition As String, _
        ByVal Connection As IDbConnection, _
        Optional ByVal Transaction As IDbTransaction = Nothing, _
        Optional ByVal IsLockRequired As Boolean = False)
        ' The base constructor takes the condition, connection, transaction and lock flag that the
        ' load below reads back.
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.ActionCommand = New SqlCommand
        Me.ConnectionType = Fennoren.DBConnectionType.MSSQL
        Try
            ' Loads the one row that matches Condition. Each catch rethrows, so New fails on a
            ' missing or duplicated match.
            Me.SetFieldValuesToFieldMembers(Nothing)
        Catch Ex As DutyRosterNotFoundException
            Throw Ex
        Catch Ex As DutyRosterOverflowException
            Throw Ex
        Catch Ex As Exception
            Throw Ex
        End Try
    End Sub


    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        ' Declared before the Try so that Finally can release them on any exit. The local hides
        ' the inherited ActionCommand.
        Dim ActionCommand As SqlCommand = Nothing
        Dim SelectStatement As String
        Dim DataReader As SqlDataReader = Nothing
        Try
            ' With IsLockRequired True and Condition "Id = 2", this builds "SELECT * FROM " &
            ' Table & " WITH (UPDLOCK) WHERE Id = 2". With False, the hint is left out.
            SelectStatement = "SELECT * FROM " & Me.Table & If(IsLockRequired, " WITH (UPDLOCK)", "") & " WHERE " & Me.Condition

            ActionCommand = New SqlCommand(SelectStatement, Me.Connection)
            ActionCommand.Transaction = Me.Transaction
            DataReader = ActionCommand.ExecuteReader()
            If DataReader.HasRows Then
                ' Moves to the first row before the base class copies its columns.
                DataReader.Read()
                MyBase.SetFieldValuesToFieldMembers(DataReader)
                ' Two or more matching rows make this Read succeed, which leads to
                ' DutyRosterOverflowException with the first row already in the fields.
                If DataReader.Read() Then
                    DataReader.Close()
                    ActionCommand.Dispose()
                    Throw New DutyRosterOverflowException(Me.Condition)
                Else
                    DataReader.Close()
                    ActionCommand.Dispose()
                End If
            Else
                DataReader.Close()
                ActionCommand.Dispose()
                Throw New DutyRosterNotFoundException(Me.Condition)
            End If
        Catch Ex As DutyRosterNotFoundException
            Throw Ex
        Catch Ex As DutyRosterOverflowException
            Throw Ex
        Catch Ex As Exception
            Throw Ex
        Finally
            ' Runs on every exit, including a throw from the base copy. The IsClosed check avoids
            ' closing a reader a second time.
            If DataReader IsNot Nothing AndAlso Not DataReader.IsClosed Then DataReader.Close()
            If ActionCommand IsNot Nothing Then ActionCommand.Dispose()
        End Try
    End Sub
End Class
