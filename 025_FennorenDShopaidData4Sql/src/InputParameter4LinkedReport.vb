Imports System.Data.SqlClient
''' <summary>
''' Fetches exactly one row for a WHERE condition and hands it to the base class to fill the fields,
''' using SqlClient types throughout.
''' </summary>
<Serializable()> Public Class InputParameter4LinkedReport
    Inherits GenericInputParameter4LinkedReport

#Region "Constructors"
    ''' <summary>
    ''' Creates an unloaded object tied to the connection; ActionCommand and ConnectionType are set
    ''' so later base operations use SQL Server.
    ''' </summary>
    Public Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        MyBase.ActionCommand = New SqlCommand()
        MyBase.ConnectionType = DBConnectionType.MSSQL
    End Sub
    ''' <summary>
    ''' Both the provider setup and the load happen here, in that order, so the object is configured
    ''' before the query can throw.
    ''' </summary>
    Public Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        MyBase.ActionCommand = New SqlCommand()
        MyBase.ConnectionType = DBConnectionType.MSSQL
        Try
            ' Passing Nothing is fine because the override builds its own reader rather than using
            ' the parameter.
            Me.SetFieldValuesToFieldMembers(Nothing)
        Catch ex As InputParameter4LinkedReportNotFoundException
            Throw ex
        Catch ex As InputParameter4LinkedReportOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

#End Region

    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Dim Command As SqlCommand
        Dim Query As String
        Dim Reader4FieldValues As SqlDataReader
        Try
            ' With IsLockRequired the SELECT carries UPDLOCK, so the rows read stay reserved for
            ' update within the current transaction.
            If MyBase.IsLockRequired Then
                Query = "SELECT * FROM " + MyBase.Table + " WITH (UPDLOCK) WHERE " + MyBase.Condition
            Else
                Query = "SELECT * FROM " + MyBase.Table + " WHERE " + MyBase.Condition
            End If
            Command = New SqlCommand(Query, DirectCast(MyBase.Connection, SqlConnection))
            Command.Transaction = DirectCast(MyBase.Transaction, SqlTransaction)
            Reader4FieldValues = Command.ExecuteReader()
            ' HasRows separates zero matches (NotFound) from at least one. Read is then called
            ' once for the row to copy and once more to detect a second match.
            If Reader4FieldValues.HasRows Then
                Reader4FieldValues.Read()
                MyBase.SetFieldValuesToFieldMembers(Reader4FieldValues)
                If (Reader4FieldValues.Read()) Then
                    Reader4FieldValues.Close()
                    Command.Dispose()
                    ' Condition is passed into the exception so the caller can see which filter
                    ' matched too many rows.
                    Throw New InputParameter4LinkedReportOverflowException(MyBase.Condition)
                End If
                Reader4FieldValues.Close()
                Command.Dispose()
            Else
                Reader4FieldValues.Close()
                Command.Dispose()
                Throw New InputParameter4LinkedReportNotFoundException(MyBase.Condition)
            End If

        Catch ex As InputParameter4LinkedReportNotFoundException
            Throw ex
        Catch ex As InputParameter4LinkedReportOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally
            ' Cleanup for exceptions raised before the explicit Close/Dispose calls, such as a
            ' failing ExecuteReader.
            If Reader4FieldValues IsNot Nothing AndAlso Reader4FieldValues.IsClosed = False Then Reader4FieldValues.Close()
            If Command IsNot Nothing Then Command.Dispose()
        End Try
    End Sub
End Class
