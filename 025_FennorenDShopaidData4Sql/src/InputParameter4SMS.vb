Imports System.Data.SqlClient
''' <summary>
''' Loads one row by WHERE condition over SqlClient and also reports the highest ParameterCode
''' stored in InputParameter4SMS.
''' </summary>
<Serializable()> Public Class InputParameter4SMS
    Inherits GenericInputParameter4SMS

#Region "Constructors"
    ''' <summary>
    ''' Sets up the SQL Server command object for this record without reading anything.
    ''' </summary>
    Public Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        MyBase.ActionCommand = New SqlCommand()
        MyBase.ConnectionType = DBConnectionType.MSSQL

    End Sub
    ''' <summary>
    ''' Immediately looks up the row for Condition; construction fails with NotFound for no match or
    ''' Overflow for several.
    ''' </summary>
    Public Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        MyBase.ActionCommand = New SqlCommand()
        MyBase.ConnectionType = DBConnectionType.MSSQL
        Try
            ' The override queries on its own, so no reader is handed in.
            Me.SetFieldValuesToFieldMembers(Nothing)
        Catch ex As InputParameter4SMSNotFoundException
            Throw ex
        Catch ex As InputParameter4SMSOverflowException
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
            ' UPDLOCK makes the read take update locks, blocking other updaters of these rows
            ' until the enclosing transaction finishes.
            If MyBase.IsLockRequired Then
                Query = "SELECT * FROM " + MyBase.Table + " WITH (UPDLOCK) WHERE " + MyBase.Condition
            Else
                Query = "SELECT * FROM " + MyBase.Table + " WHERE " + MyBase.Condition
            End If
            Command = New SqlCommand(Query, DirectCast(MyBase.Connection, SqlConnection))
            Command.Transaction = DirectCast(MyBase.Transaction, SqlTransaction)
            Reader4FieldValues = Command.ExecuteReader()
            ' Zero rows throw NotFound. With one row the base copies it and the check Read returns
            ' False. With two or more, Overflow is thrown after the first row was copied.
            If Reader4FieldValues.HasRows Then
                Reader4FieldValues.Read()
                MyBase.SetFieldValuesToFieldMembers(Reader4FieldValues)
                If (Reader4FieldValues.Read()) Then
                    Reader4FieldValues.Close()
                    Command.Dispose()
                    Throw New InputParameter4SMSOverflowException(MyBase.Condition)
                End If
                Reader4FieldValues.Close()
                Command.Dispose()
            Else
                Reader4FieldValues.Close()
                Command.Dispose()
                Throw New InputParameter4SMSNotFoundException(MyBase.Condition)
            End If

        Catch ex As InputParameter4SMSNotFoundException
            Throw ex
        Catch ex As InputParameter4SMSOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally
            ' Guarantees the reader and command are released even if an exception interrupts the
            ' normal path.
            If Reader4FieldValues IsNot Nothing AndAlso Reader4FieldValues.IsClosed = False Then Reader4FieldValues.Close()
            If Command IsNot Nothing Then Command.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Returns the current maximum ParameterCode over the whole table. A caller can add one to
    ''' derive the next code, e.g. with codes 3 and 7 the result is 7.
    ''' </summary>
    Public Overloads Shared Function GetLastParameterId(ByVal Con As IDbConnection, Optional ByVal Trans As IDbTransaction = Nothing) As Integer
        Dim CommandTmp As SqlCommand
        Dim LastId As Integer = 0
        Try
            CommandTmp = New SqlCommand
            CommandTmp.Connection = Con
            ' The transaction is attached only when supplied, so the query also works on a
            ' connection with no open transaction.
            If Not Trans Is Nothing Then
                CommandTmp.Transaction = Trans
            End If
            ' isnull turns the NULL that Max yields on an empty table into 0, so an empty table
            ' returns 0 rather than failing the Integer conversion.
            CommandTmp.CommandText = "select isnull(Max(ParameterCode),0) as LastId from InputParameter4SMS"
            CommandTmp.CommandType = CommandType.Text
            CommandTmp.CommandTimeout = 0
            ' ExecuteScalar returns an Object that VB converts implicitly to Integer.
            LastId = CommandTmp.ExecuteScalar
        Catch ex As Exception
            Throw ex
        Finally
            If CommandTmp IsNot Nothing Then CommandTmp.Dispose()
        End Try
        Return LastId
    End Function
End Class
