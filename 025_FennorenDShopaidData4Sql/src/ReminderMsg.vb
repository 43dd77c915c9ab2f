Imports System.Data
#If Not iSeriesVersion Then
Imports System.Data.SqlClient
#End If
Imports Fennoren
Imports Fennoren.DShopaid.Data

''' <summary>
''' SQL Server variant of GenericReminderMsg. When iSeriesVersion is not defined, the constructors
''' install a SqlCommand as ActionCommand and set ConnectionType to MSSQL.
''' </summary>
<Serializable()> _
Public Class ReminderMsg
    Inherits GenericReminderMsg

#Region " Constructors: "
    ''' <summary>
    ''' Binds the connection and optional transaction without reading anything.
    ''' </summary>
    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
#If Not iSeriesVersion Then
        ActionCommand = New SqlCommand
        ConnectionType = DBConnectionType.MSSQL
#End If
    End Sub

    ''' <summary>
    ''' Looks up the single row matching Condition during construction, optionally under UPDLOCK.
    ''' ReminderMsgNotFoundException and ReminderMsgOverflowException reach the caller.
    ''' </summary>
    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
#If Not iSeriesVersion Then
        ActionCommand = New SqlCommand
        ConnectionType = DBConnectionType.MSSQL
#End If
        Try
            SetFieldValuesToFieldMembers(Nothing)
        Catch ReminderMsgNotFoundExc As ReminderMsgNotFoundException
            Throw ReminderMsgNotFoundExc
        Catch ReminderMsgOverflowExc As ReminderMsgOverflowException
            Throw ReminderMsgOverflowExc
        Catch Exc As Exception
            Throw Exc
        End Try
    End Sub
#End Region

#Region " Methods: "
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        Dim Cmd As SqlCommand
        Dim cmdText As String
        Dim Reader1 As SqlDataReader
        Try
            If IsLockRequired Then
                ' The update lock is held until Transaction ends, so concurrent locked reads of
                ' the same message wait.
                cmdText = "SELECT * FROM " & Table & " WITH (UPDLOCK) WHERE " & Condition
            Else
                ' Condition is appended as raw SQL, so "MsgId = 1" yields "... WHERE MsgId = 1".
                cmdText = "SELECT * FROM " & Table & " WHERE " & Condition
            End If
            Cmd = New SqlCommand(cmdText, DirectCast(Connection, SqlConnection))
            ' DirectCast needs SqlClient objects; with no transaction the command runs in
            ' autocommit.
            Cmd.Transaction = DirectCast(Transaction, SqlTransaction)
            Reader1 = Cmd.ExecuteReader()
            If Reader1.HasRows Then
                Reader1.Read()
                ' The base maps the current row into the field members, so the first Read must
                ' come before it.
                MyBase.SetFieldValuesToFieldMembers(Reader1)
                ' A second row marks Condition as ambiguous. The overflow exception is thrown
                ' after the fields already hold the first row.
                If Reader1.Read Then
                    Reader1.Close()
                    Cmd.Dispose()
                    Throw New ReminderMsgOverflowException(Me.Condition)
                Else
                    Reader1.Close()
                    Cmd.Dispose()
                End If
            Else
                Reader1.Close()
                Cmd.Dispose()
                Throw New ReminderMsgNotFoundException(Me.Condition)
            End If


        Catch ReminderMsgNotFoundExc As ReminderMsgNotFoundException
            Throw ReminderMsgNotFoundExc
        Catch ReminderMsgOverflowExc As ReminderMsgOverflowException
            Throw ReminderMsgOverflowExc
        Catch exc As Exception
            Throw exc
        Finally
            ' Covers exceptions raised before a branch closed the reader, such as a failing
            ' ExecuteReader.
            If Reader1 IsNot Nothing AndAlso Not Reader1.IsClosed Then Reader1.Close()
            If Cmd IsNot Nothing Then Cmd.Dispose()
        End Try

    End Sub

#End Region

End Class
