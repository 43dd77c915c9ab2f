Imports Fennoren.DShopaid
Imports System.Data.SqlClient

''' <summary>
''' This object represents the properties and methods of a Dtrans.
''' </summary>
<Serializable()> Public Class Dtrans
    Inherits GenericDtrans


    ''' <summary>
    ''' Creates an instance with no database query. The SqlCommand and MSSQL settings mark it as a
    ''' SQL Server object for inherited code.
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
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.ActionCommand = New SqlCommand
        Me.ConnectionType = Fennoren.DBConnectionType.MSSQL
        Try
            ' Loads the single matching row during construction. Nothing is passed as the reader
            ' because the override opens its own.
            Me.SetFieldValuesToFieldMembers(Nothing)
        Catch Ex As DtransNotFoundException
            Throw Ex
        Catch Ex As DtransOverflowException
            Throw Ex
        Catch Ex As Exception
            Throw Ex
        End Try
    End Sub


    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            ' The inline If chooses the hint. With IsLockRequired True and Condition "Id = 5", the
            ' text is "SELECT * FROM " & Table & " WITH (UPDLOCK) WHERE Id = 5". With False, the
            ' hint and its space drop out.
            Dim SelectStatement As String = "SELECT * FROM " & Me.Table & If(IsLockRequired, " WITH (UPDLOCK)", "") & " WHERE " & Me.Condition

            Dim ActionCommand As New SqlCommand(SelectStatement, Me.Connection)
            ' Binds the command to the caller's transaction so the read takes part in it, along
            ' with any update locks it takes.
            ActionCommand.Transaction = Me.Transaction
            Dim DataReader As SqlDataReader = ActionCommand.ExecuteReader()
            If DataReader.HasRows Then
                DataReader.Read()
                ' Only the base copy is guarded here. On a failure, the reader and command are
                ' released and the original exception is passed on by the bare Throw.
                Try
                    MyBase.SetFieldValuesToFieldMembers(DataReader)
                Catch
                    DataReader.Close()
                    ActionCommand.Dispose()
                    Throw
                End Try
                ' A second row means the condition matched more than once. DtransOverflowException
                ' is raised after the fields already hold the first row.
                If DataReader.Read() Then
                    DataReader.Close()
                    ActionCommand.Dispose()
                    Throw New DtransOverflowException(Me.Condition)
                Else
                    DataReader.Close()
                    ActionCommand.Dispose()
                End If
            Else
                DataReader.Close()
                ActionCommand.Dispose()
                ' No rows: the condition text goes into DtransNotFoundException.
                Throw New DtransNotFoundException(Me.Condition)
            End If
        Catch Ex As DtransNotFoundException
            Throw Ex
        Catch Ex As DtransOverflowException
            Throw Ex
        Catch Ex As Exception
            Throw Ex
        End Try
    End Sub
End Class
